' Holds shared access to the add-in instance, the Outlook factory, and lazily built ribbon and
' form-region collections. ThisAddIn and Factory accept one assignment each and throw
' NotSupportedException on a second. Both must be set before Ribbons or FormRegions is first read.
Imports System
Imports Microsoft.Office.Tools.Outlook
Imports Office = Microsoft.Office.Core
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Microsoft.Office.Tools
<System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0")>  _
Partial Friend NotInheritable Class Globals
    Private Shared _factory As Microsoft.Office.Tools.Outlook.Factory
    
    ''' <summary>
    ''' The private constructor keeps code outside the class from creating instances.
    ''' </summary>
    Private Sub New()
        MyBase.New
    End Sub
    
    Friend Shared Property ThisAddIn() As ThisAddIn
        Get
            Return Globals._ThisAddIn
        End Get
        Set
            ' Assigning Nothing while unset leaves the field unset, so a later real assignment
            ' still succeeds.
            If (Globals._ThisAddIn Is Nothing) Then
                Globals._ThisAddIn = value
            Else
                Throw New System.NotSupportedException
            End If
        End Set
    End Property
    
    Friend Shared Property Factory() As Microsoft.Office.Tools.Outlook.Factory
        Get
            Return _factory
        End Get
        Set
            If (_factory Is Nothing) Then
                _factory = value
            Else
                Throw New System.NotSupportedException
            End If
        End Set
    End Property
    
    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            If (Globals._ThisRibbonCollection Is Nothing) Then
                ' Built once, on the first read, from the factory, so Factory must already be
                ' assigned here.
                Globals._ThisRibbonCollection = New ThisRibbonCollection(_factory.GetRibbonFactory())
            End If
            Return Globals._ThisRibbonCollection
        End Get
    End Property
    
    Friend Shared ReadOnly Property FormRegions() As ThisFormRegionCollection
        Get
            If (Globals._ThisFormRegionCollection Is Nothing) Then
                ' The first read needs ThisAddIn assigned, and later reads reuse this cached
                ' collection.
                Globals._ThisFormRegionCollection = New ThisFormRegionCollection(ThisAddIn.GetFormRegions())
            End If
            Return Globals._ThisFormRegionCollection
        End Get
    End Property
End Class
