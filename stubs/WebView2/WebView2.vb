' Stand-in for the WebView2 browser control (Microsoft.Web.WebView2.WinForms.WebView2), which needs
' the Edge runtime on Windows. It holds only what the add-in's forms call: initialisation raises
' CoreWebView2InitializationCompleted, and the page that CoreWebView2.Navigate fetches is shown as
' text in a read-only text box that fills the control.
Namespace Microsoft.Web.WebView2.WinForms

    Public Class WebView2
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly page As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
        Private core As Microsoft.Web.WebView2.Core.CoreWebView2

        ''' <summary>Raised once, on the control's thread, when EnsureCoreWebView2Async has made CoreWebView2.</summary>
        Public Event CoreWebView2InitializationCompleted As EventHandler(Of Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs)

        Public Sub New()
            Controls.Add(page)
        End Sub

        ' Mono lays out no docked child of a plain Control, so the text box is sized here.
        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            page.Size = ClientSize
        End Sub

        ' Set by the designers; kept, but nothing in the stand-in depends on them.
        Public Property AllowExternalDrop As Boolean
        Public Property CreationProperties As Microsoft.Web.WebView2.Core.CoreWebView2CreationProperties
        Public Property ZoomFactor As Double = 1.0

        Public Property DefaultBackgroundColor As Color
            Get
                Return page.BackColor
            End Get
            Set(value As Color)
                page.BackColor = value
            End Set
        End Property

        ''' <summary>Nothing until EnsureCoreWebView2Async has run.</summary>
        Public ReadOnly Property CoreWebView2 As Microsoft.Web.WebView2.Core.CoreWebView2
            Get
                Return core
            End Get
        End Property

        ''' <summary>The text of the page last navigated to, as the control shows it.</summary>
        Public Overrides Property Text As String
            Get
                Return page.Text
            End Get
            Set(value As String)
                page.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Makes CoreWebView2 (the first time only) and raises CoreWebView2InitializationCompleted.
        ''' Completes before it returns, so an Await on it continues at once.
        ''' </summary>
        Public Function EnsureCoreWebView2Async(Optional environment As Microsoft.Web.WebView2.Core.CoreWebView2Environment = Nothing) As Task
            If core Is Nothing Then
                core = New Microsoft.Web.WebView2.Core.CoreWebView2(Me)
                If InvokeRequired Then
                    Invoke(New Action(AddressOf RaiseInitializationCompleted))
                Else
                    RaiseInitializationCompleted()
                End If
            End If
            Return Task.CompletedTask
        End Function

        Private Sub RaiseInitializationCompleted()
            RaiseEvent CoreWebView2InitializationCompleted(Me, New Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs())
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
