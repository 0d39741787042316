' Lets a COM caller flag one Outlook mail item as controlled and tag it with a document ID. The
' item is found by entry ID and store ID in the host's session, and the host is passed to the
' constructor and held as Object.
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), ComVisible(True)>
Public Class NewDocTemplateExternalFunctions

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

    Public Sub MarkSavedID(ByVal storeid As String, ByVal emailid As String, ByVal docid As String)
        ' The Object host is converted here. A Nothing host or session makes the call do nothing.
        Dim hostApp As Microsoft.Office.Interop.Outlook.Application = HostApplication
        If Not hostApp Is Nothing AndAlso Not hostApp.Session Is Nothing Then
            Dim objectItem As Object = hostApp.Session.GetItemFromID(emailid, storeid)

            ' Items that are not mail items are ignored. An error raised by GetItemFromID is not
            ' caught here and reaches the caller.
            If Not objectItem Is Nothing AndAlso TypeOf (objectItem) Is Microsoft.Office.Interop.Outlook.MailItem Then

                Dim item As Microsoft.Office.Interop.Outlook.MailItem = CType(objectItem, Microsoft.Office.Interop.Outlook.MailItem)

                Common.MarkControledID(item, docid)

            End If
        End If
    End Sub
End Class
