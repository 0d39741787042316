' The server stand-in for the whole test run: started on a free loopback port, with Mono's registry
' (HKCU, as Services and GaltaRio's Context read it) pointed at it for user ana; stopped and the
' registry values put back at the end.
Imports System.Diagnostics
Imports System.Net
Imports Microsoft.Win32

<SetUpFixture>
Public Class Belrozo
    Private Const KeyPath As String = "Software\Belrozo\Belrozo\OfficeAddIn"
    Private Const KeyPath64 As String = "Software\Wow6432Node\Belrozo\Belrozo\OfficeAddIn"
    Private Shared server As Process
    Private Shared ReadOnly saved As New Dictionary(Of String, Object)

    ''' <summary>http://127.0.0.1:PORT of the running server.</summary>
    Public Shared Property Url As String

    <OneTimeSetUp>
    Public Sub StartAll()
        For Each name In {"belrozourl", "username", "supportswebview2"}
            saved(name) = Key().GetValue(name)
        Next
        SetValue("username", "ana")
        SetValue("supportswebview2", "1")
        Start()
        KeepClientConfiguration()
        ' Under Mono a WCF call made on a thread holding the WinForms synchronization context can
        ' wait out its whole sendTimeout (5 minutes) after a fault: the HTTP stack posts to a thread
        ' that is blocked in the call. Tests run on one thread, so no form installs that context.
        WindowsFormsSynchronizationContext.AutoInstall = False
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Assert.IsTrue(RaldaRia.Common.GetContext().Login(), "ana signs in")
    End Sub

    ''' <summary>
    ''' Under Mono the first ASMX proxy runs System.Web's HttpRuntime, which swaps the configuration
    ''' system for System.Web's; the WCF clients then find no endpoint in Tests.dll.config. So
    ''' HttpRuntime runs here first and the client configuration system is put back.
    ''' </summary>
    Private Shared Sub KeepClientConfiguration()
        Dim httpRuntime = Type.GetType("System.Web.HttpRuntime, System.Web, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(httpRuntime.TypeHandle)
        Dim manager = GetType(System.Configuration.ConfigurationManager)
        Dim client = Activator.CreateInstance(manager.Assembly.GetType("System.Configuration.ClientConfigurationSystem"), True)
        manager.GetField("configSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, client)
    End Sub

    <OneTimeTearDown>
    Public Sub StopAll()
        StopServer()
        For Each kv In saved
            If kv.Value Is Nothing Then Key().DeleteValue(kv.Key, False) Else Key().SetValue(kv.Key, kv.Value)
        Next
    End Sub

    ''' <summary>The key the add-in reads first: the 64-bit one when it exists.</summary>
    Public Shared Function Key() As RegistryKey
        Return Registry.CurrentUser.CreateSubKey(If(Registry.CurrentUser.OpenSubKey(KeyPath64) Is Nothing, KeyPath, KeyPath64))
    End Function

    Public Shared Sub SetValue(name As String, value As String)
        Key().SetValue(name, value)
    End Sub

    ''' <summary>Starts the server (fresh seed data) on a free port and sets belrozourl to it.</summary>
    Public Shared Sub Start()
        StopServer()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim exe = IO.Path.GetFullPath(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "stubs", "BelrozoServer", "bin", "Debug", "net48", "BelrozoServer.exe"))
        server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim line = server.StandardOutput.ReadLineAsync()
        If Not line.Wait(30000) OrElse line.Result Is Nothing OrElse Not line.Result.Contains("listening") Then
            StopServer()
            Assert.Fail("The server stand-in did not start: " & exe)
        End If
        Url = "http://127.0.0.1:" & port
        SetValue("belrozourl", Url)
    End Sub

    Public Shared Sub StopServer()
        If server Is Nothing Then Return
        If Not server.HasExited Then server.Kill()
        server.WaitForExit(5000)
        server.Dispose()
        server = Nothing
    End Sub

End Class
