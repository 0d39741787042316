' Imports server contacts into the Outlook default Contacts folder while showing progress. Start
' fetches the rows into ds, sizes the progress bar to the row count and starts the
' BackgroundWorker. The worker passes each row to ThreadingOutlookContact, which looks up an
' existing contact by its BelroZoContactID user property and either adds or updates it. After each
' row, ProgressChanged advances the bar one step. RunWorkerCompleted then reports the error, the
' cancellation or the success, and closes the form only on success. Callers set
' HostApplicationTypeName and HostApplication before calling Start.
Imports Microsoft.VisualBasic

Imports System
Imports System.ComponentModel
Imports Microsoft.Office.Interop

''' <summary>
''' Form that copies server contacts into the default contacts folder on a BackgroundWorker. Each
''' row becomes a new contact or updates the one holding the same BelroZoContactID.
''' </summary>
Public Class ImportContacts


    ''' <summary>
    ''' Only the value "Outlook" lets Start run the import. HostApplication is then used late bound
    ''' for Session and CreateItem.
    ''' </summary>
    Public HostApplicationTypeName As String
    Public HostApplication As Object
    Public SucessLoggedIn As Boolean

    ''' <summary>
    ''' Start resets both to empty. When the worker finishes, the error text is shown whenever the
    ''' success text is empty.
    ''' </summary>
    Dim _resultSucessMessage As String
    Dim _resultErrorMessage As String

    ''' <summary>
    ''' Filled by Start on the UI thread and then read by the worker thread, so it must not be
    ''' replaced while the worker runs.
    ''' </summary>
    Dim ds As DataSet

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Both flags must be set before RunWorkerAsync, because ReportProgress and CancelAsync
        ' throw InvalidOperationException when their flag is off.
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        AddHandler BackgroundWorker1.DoWork, AddressOf backgroundWorker1_DoWork
        AddHandler BackgroundWorker1.RunWorkerCompleted, AddressOf backgroundWorker1_RunWorkerCompleted
        AddHandler BackgroundWorker1.ProgressChanged, AddressOf backgroundWorker1_ProgressChanged

        ' Add any initialization after the InitializeComponent() call.
        SucessLoggedIn = GetContext.Login(Nothing, True)

    End Sub

    Public Sub Start()
        Me.Text = GetResource("Import_Contacts")
        ' This connection-error text remains visible unless progress or completion text replaces
        ' it.
        Label1.Text = GetResource("Error_Connect_Server")
        Label2.Text = ""
        BtClose.Text = GetResource("Button_Close")

        _resultSucessMessage = ""
        _resultErrorMessage = ""

        If HostApplicationTypeName = "Outlook" Then

            ds = Services.ListContactsToSync()
            If DsValid(ds) Then
                ' One step per row, so for example 40 rows reach Maximum after 40 PerformStep
                ' calls.
                ProgressBar1.Maximum = ds.Tables(0).Rows.Count
                ProgressBar1.Minimum = 0
                ProgressBar1.Value = 0
                ProgressBar1.Step = 1

                ProgressBar1.Style = ProgressBarStyle.Continuous
            End If

            ' Without the contacts table the form stays open on the connection error.
            If DsValid(ds, False) Then BackgroundWorker1.RunWorkerAsync()
        Else
            MessageBox.Show(GetResource("Error_Invalid_Operation") + " " + HostApplicationTypeName, "BelroZo")
        End If

    End Sub

    Private Sub backgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, BackgroundWorker)

        ExporttoOutlook(worker, e)
    End Sub

    Private Sub backgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        Dim percentage As Decimal
        ' The bar moves exactly one step per report whatever percentage was reported.
        ProgressBar1.PerformStep()
        ' Guards the division, since 0 divided by 0 gives NaN and CDec would throw on it.
        If (ProgressBar1.Maximum > 0) Then
            ' For example, 10 of 40 rows gives 0.25, shown as "25% (" plus the contact name passed
            ' as UserState plus ")".
            percentage = CDec(ProgressBar1.Value / ProgressBar1.Maximum)
            Label1.Text = Decimal.Round(percentage * 100, 0) & "% " + "(" + e.UserState.ToString + ")"
        End If
    End Sub

    Private Sub backgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' Runs on the UI thread. An exception rethrown by ExporttoOutlook arrives here as e.Error.
        If (Not (e.Error Is Nothing)) Then
            MessageBox.Show(e.Error.Message)
        ElseIf e.Cancelled Then
            Label1.Text = GetResource("Label_Cancelled_Operation")
        Else

            Label1.Text = GetResource("Label_Operation_Succeeded")
            ProgressBar1.Value = ProgressBar1.Maximum
            If _resultSucessMessage <> "" Then
                Label2.Text = _resultSucessMessage
                Label2.ForeColor = Color.Green
            Else
                Label2.Text = _resultErrorMessage
                Label2.ForeColor = Color.Red
            End If
            ' Only the success branch closes the form. Errors and cancellation keep it open so
            ' their message stays visible.
            Me.Focus()
            Me.Close()

        End If
 
    End Sub

    Private Sub ExporttoOutlook(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs)
        Try
            ' The Contacts items are fetched once and reused by every Find in the loop.
            Dim oItems As Microsoft.Office.Interop.Outlook.Items = CType(HostApplication.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderContacts), Microsoft.Office.Interop.Outlook.MAPIFolder).Items
            Dim iCount As Integer = 0
            Dim ThContactsParams As ThContactsParams

            For Each row As DataRow In ds.Tables(0).Rows
                ' iCount stays 0 here, so each report passes 1. The bar relies on PerformStep
                ' rather than on this number.
                ThContactsParams = New ThContactsParams(row, oItems, iCount)
                ThreadingOutlookContact(ThContactsParams)

                ' Cancellation is checked only between rows, so the row in progress is finished
                ' before the loop stops.
                If worker.CancellationPending Then
                    e.Cancel = True
                    Exit For
                Else
                    worker.ReportProgress(ThContactsParams.iCount, row.Item("FirstName").ToString() + " " + row.Item("SurName").ToString())
                End If
            Next row

        Catch exception As Exception
            ' An exception stops the remaining rows. It is thrown on, so the completed handler
            ' shows it and the form stays open.
            Throw
        End Try

    End Sub

    Private Sub AddNewOutlookContact(ByVal row As DataRow)

        ' A contact item created this way is saved into the default Contacts folder.
        Dim copyContact As Outlook.ContactItem = HostApplication.CreateItem(Outlook.OlItemType.olContactItem)

        With row
            copyContact.FullName = String.Format("{0} {1}", .Item("FirstName").ToString(), .Item("SurName").ToString())
            copyContact.JobTitle = .Item("Role").ToString()
            copyContact.Email1Address = .Item("Email").ToString()
            copyContact.BusinessTelephoneNumber = .Item("Telephone").ToString()
            copyContact.MobileTelephoneNumber = .Item("MobilePhone").ToString()
            copyContact.BusinessFaxNumber = .Item("Fax").ToString()
            copyContact.Body = .Item("Comments").ToString()
            copyContact.CompanyName = .Item("Company").ToString()
            copyContact.HomeTelephoneNumber = .Item("AddressPhone").ToString()
            copyContact.BusinessAddressStreet = .Item("Address").ToString()
            ' The postal code and its description are joined by a space, for example "1000" and
            ' "Centre" give "1000 Centre".
            copyContact.BusinessAddressPostalCode = .Item("PostalCode").ToString() & " " & .Item("PostalCodeDescription").ToString()
            copyContact.BusinessAddressCity = .Item("City").ToString()
            copyContact.BusinessAddressCountry = .Item("Country").ToString()

            ' Stored as a number property so that later runs can find this contact through Find
            ' and update it rather than add a duplicate.
            copyContact.UserProperties.Add("BelroZoContactID", Outlook.OlUserPropertyType.olNumber)
            copyContact.UserProperties.Item("BelroZoContactID").Value = .Item("ContactID").ToString()

            copyContact.UserProperties.Add("BelroZoContactDateEdit", Outlook.OlUserPropertyType.olDateTime)
            copyContact.UserProperties.Item("BelroZoContactDateEdit").Value = .Item("DateEdit")

            copyContact.Save()
        End With

    End Sub

    Private Sub ThreadingOutlookContact(ByVal args As ThContactsParams)
        Dim oContactItem As Outlook.ContactItem = Nothing

        Try
            ' Any exception from Find leaves oContactItem as Nothing, so the row is then added as
            ' a new contact.
            oContactItem = CType(args.oItems.Find("[BelroZoContactID]=""" & args.row.Item("ContactID").ToString() & """"), Outlook.ContactItem)
        Catch ex As Exception
        End Try

        If oContactItem Is Nothing Then
            AddNewOutlookContact(args.row)
        Else
            UpdateOutlookContact(args.row, oContactItem)
        End If
        ' ThContactsParams is a class, so the caller sees this increment when it reads the counter
        ' for ReportProgress.
        args.iCount += 1
    End Sub

    Private Sub UpdateOutlookContact(ByVal row As DataRow, ByVal contactItem As Outlook.ContactItem)

        With row

            ' A new contact joins FirstName and SurName, while an update takes the full name from
            ' the ContactName column.
            contactItem.FullName = .Item("ContactName").ToString()
            contactItem.JobTitle = .Item("Role").ToString()
            contactItem.Email1Address = .Item("Email").ToString()
            contactItem.BusinessTelephoneNumber = .Item("Telephone").ToString()
            contactItem.MobileTelephoneNumber = .Item("MobilePhone").ToString()
            contactItem.BusinessFaxNumber = .Item("Fax").ToString()
            contactItem.Body = .Item("Comments").ToString()
            contactItem.CompanyName = .Item("Company").ToString()
            contactItem.HomeTelephoneNumber = .Item("AddressPhone").ToString()
            contactItem.BusinessAddressStreet = .Item("Address").ToString()
            contactItem.BusinessAddressPostalCode = .Item("PostalCode").ToString() & " " & .Item("PostalCodeDescription").ToString()
            contactItem.BusinessAddressCity = .Item("City").ToString()
            contactItem.BusinessAddressCountry = .Item("Country").ToString()

            ' The properties are accessed without Add, so this relies on both having been created
            ' by AddNewOutlookContact.
            contactItem.UserProperties.Item("BelroZoContactID").Value = .Item("ContactID").ToString()
            contactItem.UserProperties.Item("BelroZoContactDateEdit").Value = .Item("DateEdit")
            contactItem.Save()

        End With
    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        ' CancelAsync only sets CancellationPending. The worker stops after its current row, while
        ' the form closes at once.
        BackgroundWorker1.CancelAsync()
        Me.Close()
    End Sub
End Class

''' <summary>
''' Carries one row, the shared Contacts items and a counter into ThreadingOutlookContact.
''' </summary>
Public Class ThContactsParams

    Public row As DataRow
    Public oItems As Outlook.Items
    Public iCount As Integer

    Public Sub New(rowArg As DataRow, folder As Outlook.Items, iExecuted As Integer)
        row = rowArg
        oItems = folder
        iCount = iExecuted
    End Sub

End Class
