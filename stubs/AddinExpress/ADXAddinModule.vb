' Stand-in for the Add-in Express framework (AddinExpress.MSO), which loads the add-in into Outlook,
' Word, Excel and PowerPoint through COM on Windows. Here a host program plays Office: it creates the
' module, sets HostApplication, calls RaiseStartupComplete and, on quit, RaiseBeginShutdown.
Namespace AddinExpress.MSO

    ''' <summary>
    ''' The add-in module base: a component whose designer adds the ribbon controls, the Outlook
    ''' events component and the forms manager to the container that GetContainer returns.
    ''' </summary>
    Public Class ADXAddinModule
        Inherits Component

        Private Shared current As ADXAddinModule
        Private host As Object

        Public Event AddinStartupComplete As EventHandler
        Public Event AddinBeginShutdown As EventHandler
        ''' <summary>Raised with what an add-in handler (ribbon click, Outlook event) threw.</summary>
        Public Event OnError(e As ADXErrorEventArgs)

        Public Sub New()
            current = Me
        End Sub

        ''' <summary>The module last created.</summary>
        Public Shared ReadOnly Property CurrentInstance As ADXAddinModule
            Get
                Return current
            End Get
        End Property

        ' Set by the designer; kept only.
        Public Property AddinName As String
        Public Property RegisterForAllUsers As Boolean
        Public Property SupportedApps As ADXOfficeHostApp

        ''' <summary>
        ''' The Office application the add-in runs in. Setting it disconnects the module's
        ''' ADXOutlookAppEvents from the previous application and, when the new one is the Outlook
        ''' application, connects them to it.
        ''' </summary>
        Public Property HostApplication As Object
            Get
                Return host
            End Get
            Set(value As Object)
                For Each appEvents In ComponentsOf(Of ADXOutlookAppEvents)()
                    appEvents.Disconnect()
                Next
                host = value
                Dim app = TryCast(value, Outlook.Application)
                If app Is Nothing Then Return
                For Each appEvents In ComponentsOf(Of ADXOutlookAppEvents)()
                    appEvents.Connect(app)
                Next
            End Set
        End Property

        ''' <summary>The designer's container; the derived module overrides this.</summary>
        Public Overridable Function GetContainer() As IContainer
            Return Nothing
        End Function

        Public Overridable Sub UninstallControls()
        End Sub

        ''' <summary>COM registration of the add-in: nothing to register here.</summary>
        Public Shared Sub ADXRegister(t As Type)
        End Sub

        Public Shared Sub ADXUnregister(t As Type)
        End Sub

        ' ---- For the host ----

        ''' <summary>Raises AddinStartupComplete, as Office does once the add-in is loaded.</summary>
        Public Sub RaiseStartupComplete()
            Guard(Sub() RaiseEvent AddinStartupComplete(Me, EventArgs.Empty))
        End Sub

        ''' <summary>Raises AddinBeginShutdown, then disconnects the Outlook events.</summary>
        Public Sub RaiseBeginShutdown()
            Guard(Sub() RaiseEvent AddinBeginShutdown(Me, EventArgs.Empty))
            For Each appEvents In ComponentsOf(Of ADXOutlookAppEvents)()
                appEvents.Disconnect()
            Next
        End Sub

        ''' <summary>The ribbon tabs, in the order the designer created them.</summary>
        Public Function RibbonTabs() As List(Of ADXRibbonTab)
            Return ComponentsOf(Of ADXRibbonTab)()
        End Function

        ''' <summary>The context menus, in the order the designer created them.</summary>
        Public Function RibbonContextMenus() As List(Of ADXRibbonContextMenu)
            Return ComponentsOf(Of ADXRibbonContextMenu)()
        End Function

        Private Function ComponentsOf(Of T)() As List(Of T)
            Dim container = GetContainer()
            If container Is Nothing Then Return New List(Of T)
            Return container.Components.OfType(Of T)().ToList()
        End Function

        ''' <summary>
        ''' Runs an add-in handler as the framework does: what it throws goes to the current module's
        ''' OnError and not back to the caller (there is no caller in Office to take it).
        ''' </summary>
        Friend Shared Sub Guard(handler As Action)
            Try
                handler()
            Catch ex As Exception
                If current Is Nothing Then Throw
                current.ReportError(ex)
            End Try
        End Sub

        Private Sub ReportError(ex As Exception)
            RaiseEvent OnError(New ADXErrorEventArgs(ex))
        End Sub
    End Class

    Public Class ADXErrorEventArgs
        Inherits EventArgs

        Public Sub New(ex As Exception)
            ADXError = ex
        End Sub

        Public ReadOnly Property ADXError As Exception
    End Class

    ''' <summary>The Office applications a module supports (flags; set by number by the designer).</summary>
    <Flags>
    Public Enum ADXOfficeHostApp
        Excel = 1
        Word = 2
        Outlook = 4
        PowerPoint = 8
    End Enum

End Namespace
