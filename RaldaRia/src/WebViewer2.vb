Imports System.IO
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms

''' <summary>
''' Every helper here logs failures through ErrorLog and swallows them, so callers never see an
''' exception and must check CoreWebView2 themselves.
''' </summary>
Public Module WebViewer2
    ''' <summary>
    ''' Carrega a página que está no URL
    ''' </summary>
    Public Sub WebNavigate(ByVal WebViewer As WebView2, ByVal url As String)
        Try
            ' CoreWebView2 stays Nothing until EnsureCoreWebView2Async has finished, so navigating
            ' earlier only logs an error and loads nothing.
            If WebViewer Is Nothing OrElse WebViewer.CoreWebView2 Is Nothing Then
                Throw New Exception("Não foi possível carregar o WebViewer.CoreWebView2.")
            End If
            WebViewer.CoreWebView2.Navigate(url)
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "WebNavigate")
        End Try
    End Sub

    ''' <summary>
    ''' Adiciona um objeto que expões funções ao WebViewer2
    ''' </summary>
    Public Sub AddHostObject(ByVal WebViewer As WebView2, ByVal rawObject As Object)

        Try
            If WebViewer Is Nothing OrElse WebViewer.CoreWebView2 Is Nothing Then
                Throw New Exception("Não foi possível carregar o WebViewer.CoreWebView2.")
            End If

            'Ensure only one instance is available to allow utilization in different WebViewer2 browsers.
            Try
                ' Errors from the removal are ignored so the add below always runs, including on
                ' the first registration when nothing is there to remove.
                WebViewer.CoreWebView2.RemoveHostObjectFromScript("PageScript")
            Catch ex As Exception
            End Try
            ' Page script reaches the object under the name "PageScript", which must match the
            ' name the page uses.
            WebViewer.CoreWebView2.AddHostObjectToScript("PageScript", rawObject)
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "AddHostObject")
        End Try
    End Sub

    ''' <summary>
    ''' ### Função necessária para inicializar o WebView
    ''' Active WebView2. Cria e espera que bae associada ao WebViewer2 seja carregada antes de continuar.
    ''' </summary>
    ''' <param name="folderinstance">Pasta onde o cache deve ser guardado</param>
    Public Async Sub InitializeAsync(ByVal WebViewer As WebView2, ByVal folderinstance As String)
        Dim localfolder As String = ""

        Try
            ' An already initialized control is left as is, so repeated calls do nothing.
            If WebViewer.CoreWebView2 Is Nothing Then
                localfolder = Path.GetTempPath()
                ' GetTempPath ends with a backslash, so "C:\Temp\" and "Cache" give
                ' "C:\Temp\Cache\".
                localfolder &= folderinstance & "\"
                ' https://learn.microsoft.com/en-us/microsoft-edge/webview2/reference/winforms/microsoft-web-webview2-winforms-webview2#ensurecorewebview2async
                Dim webviewenv As CoreWebView2Environment = Nothing
                ' Each folderinstance gets its own user data folder, so different windows keep
                ' separate caches.
                webviewenv = Await CoreWebView2Environment.CreateAsync("", localfolder)
                Await WebViewer.EnsureCoreWebView2Async(webviewenv)
            End If
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "InitializeWebView2Async: " & localfolder)
        End Try

    End Sub
    '------------------------------------------------------------------------
    ''' <summary>
    ''' ### Função necessária para inicializar o WebView
    ''' Active WebView2. Cria e espera que bae associada ao WebViewer2 seja carregada antes de continuar.
    ''' </summary>
    ''' <param name="folderinstance">Pasta onde o cache deve ser guardado</param>
    Public Async Function InitializeAsyncTask(ByVal WebViewer As WebView2, ByVal folderinstance As String) As System.Threading.Tasks.Task
        Dim localfolder As String = ""

        Try
            If WebViewer.CoreWebView2 Is Nothing Then
                localfolder = Path.GetTempPath()
                localfolder &= folderinstance & "\"
                ' https://learn.microsoft.com/en-us/microsoft-edge/webview2/reference/winforms/microsoft-web-webview2-winforms-webview2#ensurecorewebview2async
                Dim webviewenv As CoreWebView2Environment = Nothing
                webviewenv = Await CoreWebView2Environment.CreateAsync("", localfolder)
                Await WebViewer.EnsureCoreWebView2Async(webviewenv)
            End If
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "InitializeWebView2Async: " & localfolder)
        End Try

    End Function

End Module
