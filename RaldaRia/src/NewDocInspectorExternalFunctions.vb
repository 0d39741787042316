' Two COM-visible helpers. NewDocExplorerExternalFunctions flags Outlook mail items through
' Common.MarkControledID, either every mail item in the active explorer's selection or a single
' item looked up by entry ID and store ID. NewDocInspectorExternalFunctions hands a document ID
' back to the NewDocInspector form it was built with. The Outlook host is kept as Object and
' converted to an Outlook Application at each call.
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), ComVisible(True)>
Public Class NewDocExplorerExternalFunctions
    Private _HostApplication As Object
    Public Property HostApplication() As Object
        Get
            Return Me._HostApplication
        End Get
        Set(ByVal value As Object)
            Me._HostApplication = value
        End Set
    End Property

    Public Sub New(ByVal _hostApplication As Object)
        Me.HostApplication = _hostApplication
    End Sub

    ''' <summary>
    ''' An empty docID is passed, so the selected mails are flagged as controlled and keep any
    ''' document ID they already carry.
    ''' </summary>
    Public Sub MarkSaved()
        Dim hostApp As Microsoft.Office.Interop.Outlook.Application = HostApplication

        ' Only the mail items of the selection are marked.
        For Each item As Object In hostApp.ActiveExplorer.Selection
            If TypeOf item Is Microsoft.Office.Interop.Outlook.MailItem Then Common.MarkControledID(item, String.Empty)
        Next
    End Sub

    ''' <summary>
    ''' Same walk over the selection as MarkSaved, but each mail item is tagged with docid as well;
    ''' an empty docid gives the MarkSaved result.
    ''' </summary>
    Public Sub MarkSavedID(docid As String)
        Dim hostApp As Microsoft.Office.Interop.Outlook.Application = HostApplication

        For Each item As Object In hostApp.ActiveExplorer.Selection
            If TypeOf item Is Microsoft.Office.Interop.Outlook.MailItem Then Common.MarkControledID(item, docid)
        Next
    End Sub

    ''' <summary>
    ''' The item is found in the session by its IDs, so it does not need to be selected.
    ''' GetItemFromID takes emailid first and storeid second.
    ''' </summary>
    Public Sub MarkSavedIDFromID(ByVal storeid As String, ByVal emailid As String, ByVal docid As String)
        Dim hostApp As Microsoft.Office.Interop.Outlook.Application = HostApplication
        If Not hostApp Is Nothing AndAlso Not hostApp.Session Is Nothing Then

            Dim objectItem As Object = hostApp.Session.GetItemFromID(emailid, storeid)
            ' IDs that resolve to something other than a mail item are skipped without any flag
            ' being set.
            If Not objectItem Is Nothing AndAlso TypeOf (objectItem) Is Microsoft.Office.Interop.Outlook.MailItem Then
                Dim item As Microsoft.Office.Interop.Outlook.MailItem = CType(objectItem, Microsoft.Office.Interop.Outlook.MailItem)

                Common.MarkControledID(item, docid)
            End If
        End If

    End Sub

End Class

<ClassInterface(ClassInterfaceType.AutoDual), ComVisible(True)>
Public Class NewDocInspectorExternalFunctions
    Private _Form As NewDocInspector
    Public Property Form() As NewDocInspector
        Get
            Return Me._Form
        End Get
        Set(ByVal value As NewDocInspector)
            Me._Form = value
        End Set
    End Property

    Public Sub New(ByVal _form As NewDocInspector)
        Me.Form = _form
    End Sub

    ''' <summary>
    ''' Only assigns DocID to the form's LastDocID. Form must have been set, or this throws.
    ''' </summary>
    Public Sub SetLastDocNumber(DocID As String)
        Form.LastDocID = DocID
    End Sub
End Class
