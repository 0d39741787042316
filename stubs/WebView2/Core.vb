' Stand-in for the WebView2 core (Microsoft.Web.WebView2.Core): the browser behind the WebView2
' control. Navigate fetches the page over HTTP and shows its text; the objects a form adds to the
' page's script are only kept by name (HostObjects), so that a host can call them as the page would.
Imports System.Collections.ObjectModel
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Microsoft.Web.WebView2.Core

    Public Class CoreWebView2
        Private ReadOnly view As Microsoft.Web.WebView2.WinForms.WebView2
        Private ReadOnly objects As New Dictionary(Of String, Object)

        Friend Sub New(view As Microsoft.Web.WebView2.WinForms.WebView2)
            Me.view = view
        End Sub

        ''' <summary>The objects added to script, by name; read by a host that plays the page's script.</summary>
        Public ReadOnly Property HostObjects As ReadOnlyDictionary(Of String, Object)
            Get
                Return New ReadOnlyDictionary(Of String, Object)(objects)
            End Get
        End Property

        ''' <summary>
        ''' Fetches the page (before returning) and shows its text with the tags taken out. A failed
        ''' fetch shows the error and whatever the server answered, as a browser would.
        ''' </summary>
        Public Sub Navigate(uri As String)
            Dim html As String
            Try
                Using client As New WebClient With {.Encoding = System.Text.Encoding.UTF8}
                    html = client.DownloadString(uri)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Using reader As New IO.StreamReader(ex.Response.GetResponseStream())
                    html = ex.Message & vbLf & reader.ReadToEnd()
                End Using
            Catch ex As Exception
                html = ex.Message
            End Try
            view.Text = PageText(html)
        End Sub

        Public Sub AddHostObjectToScript(name As String, rawObject As Object)
            objects(name) = rawObject
        End Sub

        Public Sub RemoveHostObjectFromScript(name As String)
            objects.Remove(name)
        End Sub

        Private Shared Function PageText(html As String) As String
            Dim text = Regex.Replace(html, "<(script|style)\b.*?</\1\s*>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            text = Regex.Replace(text, "<[^>]*>", " ")
            text = WebUtility.HtmlDecode(text)
            Dim lines = text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Trim()).Where(Function(l) l <> "")
            Return String.Join(vbCrLf, lines)
        End Function
    End Class

    ''' <summary>The browser environment; the stand-in needs nothing from its folders.</summary>
    Public Class CoreWebView2Environment
        Public Shared Function CreateAsync(browserExecutableFolder As String, userDataFolder As String) As Task(Of CoreWebView2Environment)
            Return Task.FromResult(New CoreWebView2Environment())
        End Function
    End Class

    ''' <summary>Set (to Nothing) by the designers.</summary>
    Public Class CoreWebView2CreationProperties
    End Class

    Public Class CoreWebView2InitializationCompletedEventArgs
        Inherits EventArgs
    End Class

End Namespace
