Imports System.Collections
Imports System.ComponentModel
Imports System.Configuration.Install
Imports Microsoft.Win32
Imports System.Configuration
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web

''' <summary>
''' Runs during setup with the context parameters targetdir, param1 and param2. Rollback and
''' Uninstall only call the base class, so the registry values written here are left in place.
''' </summary>
<RunInstaller(True)> Public Class Installer1
    Inherits System.Configuration.Install.Installer

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Public Sub New()
        MyBase.New()

        ' This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    ' Override the 'Commit' method.

    Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)

        ' Call the 'Commit' method of the base class.
        MyBase.Commit(savedState)

    End Sub 'Commit

    ' Override the 'Install' method.
    Public Overrides Sub Install(ByVal savedState As System.Collections.IDictionary)
        ' Call the 'Install' method of the base class.
        MyBase.Install(savedState)

        Dim TargetDir As String = Context.Parameters("targetdir")
        ' targetdir must be supplied, because Contains needs a non-null string. Doubled
        ' backslashes collapse, so "C:\\App\\" becomes "C:\App\".
        If TargetDir.Contains("\\") Then TargetDir = TargetDir.Replace("\\", "\")

        Dim Param1 As String = Context.Parameters("param1") ' For the Belrozo URL
        Dim Param2 As String = Context.Parameters("param2") ' For info if the add-in supports the WebView2 component

        ' Writing under HKEY_LOCAL_MACHINE needs administrator rights. CreateSubKey opens a key
        ' that already exists, so a reinstall overwrites the values.
        Dim baseKey = Registry.LocalMachine.OpenSubKey("Software", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' Each level is created and then reopened writable, giving three nested keys under
        ' Software that end at OfficeAddIn.
        baseKey.CreateSubKey("Belrozo").Close()
        Dim companyKey = baseKey.OpenSubKey("Belrozo", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        companyKey.CreateSubKey("Belrozo").Close()
        Dim productKey = companyKey.OpenSubKey("Belrozo", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        productKey.CreateSubKey("OfficeAddIn").Close()
        Dim addInKey = productKey.OpenSubKey("OfficeAddIn", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' SetValue rejects Nothing, so param1 and param2 must both be passed; each is stored as a
        ' string value.
        addInKey.SetValue("belrozourl", Param1)
        addInKey.SetValue("supportswebview2", Param2) 'Info if the add-in supports the WebView2 component
        addInKey.Close() : productKey.Close() : companyKey.Close() : baseKey.Close()
    End Sub 'Install

    ' Override the 'Rollback' method.
    Public Overrides Sub Rollback(ByVal savedState As System.Collections.IDictionary)

        ' Call the 'Rollback' method of the base class.
        MyBase.Rollback(savedState)

    End Sub 'Rollback

    ' Override the 'Uninstall' method.
    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)

        ' Call the 'Uninstall' method of the base class.
        MyBase.Uninstall(savedState)
    End Sub 'Uninstall

End Class
