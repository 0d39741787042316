' Stand-in for the Add-in Express ribbon controls (AddinExpress.MSO), which Office draws from the
' ribbon XML the framework gives it. Here they only hold what the designer sets; a host lists them
' (ADXAddinModule.RibbonTabs / RibbonContextMenus, then Controls or Buttons) and clicks a button
' with ADXRibbonButton.Click.
Namespace AddinExpress.MSO

    ''' <summary>What the tabs, groups, boxes, menus and buttons have in common.</summary>
    Public MustInherit Class ADXRibbonItem
        Inherits Component

        Protected Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Id As String
        Public Property Caption As String
        Public Property Ribbons As ADXRibbons
        Public Property Visible As Boolean = True
        ''' <summary>The groups, boxes or buttons inside, in the order the designer adds them.</summary>
        Public ReadOnly Property Controls As New List(Of ADXRibbonItem)

        ''' <summary>Every button inside, at any depth, in order (visible or not).</summary>
        Public Function Buttons() As List(Of ADXRibbonButton)
            Dim found As New List(Of ADXRibbonButton)
            For Each item In Controls
                If TypeOf item Is ADXRibbonButton Then found.Add(DirectCast(item, ADXRibbonButton))
                found.AddRange(item.Buttons())
            Next
            Return found
        End Function
    End Class

    Public Class ADXRibbonTab
        Inherits ADXRibbonItem

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonGroup
        Inherits ADXRibbonItem

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public Property ImageTransparentColor As Color
    End Class

    Public Class ADXRibbonBox
        Inherits ADXRibbonItem

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    ''' <summary>A context menu; ContextMenuNames says which (e.g. "Outlook.Explorer.ContextMenuFolder").</summary>
    Public Class ADXRibbonContextMenu
        Inherits ADXRibbonItem

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public ReadOnly Property ContextMenuNames As New List(Of String)
    End Class

    Public Class ADXRibbonButton
        Inherits ADXRibbonItem

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public Property Image As Integer
        Public Property ImageList As ImageList
        Public Property ImageTransparentColor As Color
        Public Property Size As ADXRibbonXControlSize

        Public Event OnClick(sender As Object, control As IRibbonControl, pressed As Boolean)

        ''' <summary>
        ''' What the host does when the user clicks the button: raises OnClick with an IRibbonControl
        ''' whose Context is the given object (the explorer, the inspector or the right-clicked
        ''' folder). What a handler throws goes to the module's OnError.
        ''' </summary>
        Public Sub Click(context As Object)
            Dim control As New RibbonControl(context)
            ADXAddinModule.Guard(Sub() RaiseEvent OnClick(Me, control, False))
        End Sub

        Private Class RibbonControl
            Implements IRibbonControl

            Public Sub New(context As Object)
                Me.Context = context
            End Sub

            Public ReadOnly Property Context As Object Implements IRibbonControl.Context
        End Class
    End Class

    ''' <summary>The control a ribbon callback is for.</summary>
    Public Interface IRibbonControl
        ''' <summary>What the click was made on: the explorer, the inspector or the right-clicked folder.</summary>
        ReadOnly Property Context As Object
    End Interface

    ''' <summary>
    ''' The ribbons a control appears on (flags; the designer sets them by number). The bit of each
    ''' application is this stand-in's own choice; the designer uses OutlookExplorer (16777216),
    ''' OutlookMailRead (2) and Word + Excel + PowerPoint (5767168).
    ''' </summary>
    <Flags>
    Public Enum ADXRibbons As Long
        OutlookMailRead = &H2
        Word = &H80000
        Excel = &H100000
        PowerPoint = &H400000
        OutlookExplorer = &H1000000
    End Enum

    Public Enum ADXRibbonXControlSize
        RibbonXControlSizeRegular = 0
        RibbonXControlSizeLarge = 1
    End Enum

End Namespace
