' Stand-in for the Add-in Express Outlook form regions (AddinExpress.OL), which embed a form in an
' Outlook explorer or inspector window. Here each form is an ordinary window: GetCurrentForm makes
' it once, ApplyTo shows it.
Namespace AddinExpress.OL

    ''' <summary>Holds the form items the designer adds.</summary>
    Public Class ADXOlFormsManager
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Items As New List(Of ADXOlFormsCollectionItem)

        ''' <summary>Called by the designer with the module; nothing else is needed from it here.</summary>
        Public Sub SetOwner(owner As AddinExpress.MSO.ADXAddinModule)
        End Sub
    End Class

    ''' <summary>One form of the add-in, named by FormClassName.</summary>
    Public Class ADXOlFormsCollectionItem
        Inherits Component

        Private form As ADXOlForm

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>The full type name of the form, e.g. "RaldaRia.NewDocExplorer".</summary>
        Public Property FormClassName As String
        ''' <summary>The state ApplyTo gives the form.</summary>
        Public Property DefaultRegionState As ADXRegionState

        ' Where and when Outlook would embed the form; set by the designer, kept only.
        Public Property AlwaysShowHeader As Boolean
        Public Property Cached As ADXOlCachingStrategy
        Public Property ExplorerAllowedDropRegions As ADXOlExplorerAllowedDropRegions
        Public Property ExplorerItemTypes As ADXOlExplorerItemTypes
        Public Property ExplorerLayout As ADXOlExplorerLayout
        Public Property ExplorerMessageClass As String
        Public Property InspectorAllowedDropRegions As ADXOlInspectorAllowedDropRegions
        Public Property InspectorItemTypes As ADXOlInspectorItemTypes
        Public Property InspectorLayout As ADXOlInspectorLayout
        Public Property InspectorMode As ADXOlInspectorMode
        Public Property IsDragDropAllowed As Boolean
        Public Property RestoreFromMinimizedState As Boolean

        ''' <summary>
        ''' The form, made on the first call (and again if it was disposed) from the type named by
        ''' FormClassName, looked up in the loaded assemblies.
        ''' </summary>
        Public Function GetCurrentForm() As ADXOlForm
            If form Is Nothing OrElse form.IsDisposed Then
                Dim formType = AppDomain.CurrentDomain.GetAssemblies().
                    Select(Function(a) a.GetType(FormClassName, False)).
                    FirstOrDefault(Function(t) t IsNot Nothing)
                If formType Is Nothing Then Throw New TypeLoadException("Form class not found: " & FormClassName)
                form = DirectCast(Activator.CreateInstance(formType), ADXOlForm)
            End If
            Return form
        End Function

        ''' <summary>
        ''' Shows the form as a window, in DefaultRegionState, for the given explorer or inspector
        ''' (which the stand-in does not need).
        ''' </summary>
        Public Sub ApplyTo(target As Object)
            Dim shown = GetCurrentForm()
            shown.RegionState = DefaultRegionState
            If DefaultRegionState = ADXRegionState.Hidden Then
                shown.Hide()
            Else
                shown.Show()
                shown.Activate()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' An add-in form. It lives as long as the add-in, like a form region: the user closing its
    ''' window only hides it.
    ''' </summary>
    Public Class ADXOlForm
        Inherits Form

        Public Property RegionState As ADXRegionState

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If e.CloseReason = CloseReason.UserClosing AndAlso Not e.Cancel Then
                e.Cancel = True
                RegionState = ADXRegionState.Hidden
                Hide()
            End If
        End Sub
    End Class

    Public Enum ADXRegionState
        Hidden = 0
        Normal = 1
    End Enum

    ' The designer sets these by number only; the stand-in keeps the numbers.
    Public Enum ADXOlCachingStrategy
        None = 0
    End Enum
    <Flags> Public Enum ADXOlExplorerAllowedDropRegions
        None = 0
    End Enum
    <Flags> Public Enum ADXOlExplorerItemTypes
        None = 0
    End Enum
    Public Enum ADXOlExplorerLayout
        None = 0
    End Enum
    <Flags> Public Enum ADXOlInspectorAllowedDropRegions
        None = 0
    End Enum
    <Flags> Public Enum ADXOlInspectorItemTypes
        None = 0
    End Enum
    Public Enum ADXOlInspectorLayout
        None = 0
    End Enum
    Public Enum ADXOlInspectorMode
        None = 0
    End Enum

End Namespace
