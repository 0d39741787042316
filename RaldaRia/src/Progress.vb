' Uploads the active Office document, or Outlook mail, to a document server on a background thread
' and shows the outcome in a progress window. The constructor logs in and wires
' BackgroundWorker1's events. Start runs DoWork, which reports two progress steps and then picks
' an upload routine from HostApplicationTypeName and OutlookSaveMode. Those routines run on the
' worker thread and pass results only through _resultSucessMessage, _resultErrorMessage and
' CanCheckInCheckOut, which RunWorkerCompleted reads on the UI thread. Callers must set
' HostApplication, HostApplicationTypeName and, for Outlook, OutlookSaveMode before calling Start.
Imports System.ComponentModel
Imports System.IO
Imports Word = Microsoft.Office.Interop.Word
Imports Excel = Microsoft.Office.Interop.Excel
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Window that uploads the active Office document or Outlook mail to Belrozo on a BackgroundWorker,
''' then shows the outcome and, when the server reports the file is not checked out, offers a second
''' run that checks out and checks in.
''' </summary>
Public Class Progress
    ''' <summary>
    ''' Only RegisterOffice reads this. CheckIn makes it call Services.CheckIn, and CheckOutCheckIn
    ''' makes it call Services.CheckOutCheckIn.
    ''' </summary>
    Public Enum RegisterOfficeTypes
        None
        CheckIn
        CheckOutCheckIn
    End Enum
    Public Enum OutlookSave
        ToRegisterArea
        ToDoc
    End Enum

    ''' <summary>
    ''' Matched against the exact strings "Outlook", "Microsoft Word", "Microsoft Excel" and
    ''' "Microsoft PowerPoint"; any other value ends DoWork with an invalid-operation message box.
    ''' </summary>
    Public HostApplicationTypeName As String
    ''' <summary>
    ''' Cast to the interop Application type that matches HostApplicationTypeName before each use.
    ''' </summary>
    Public HostApplication As Object
    ''' <summary>
    ''' Set by the constructor's login call; when it is False the form is hidden, so callers can
    ''' test it before calling Start.
    ''' </summary>
    Public SucessLoggedIn As Boolean
    Public OutlookSaveMode As OutlookSave

    ''' <summary>
    ''' Written by the upload routines on the worker thread and read in RunWorkerCompleted; a
    ''' non-empty success message takes priority over the error message.
    ''' </summary>
    Private _resultSucessMessage As String
    Private _resultErrorMessage As String
    ''' <summary>
    ''' Reset to CheckIn by ClearControls and BtClose, and set to CheckOutCheckIn by BtCreate before
    ''' the second run.
    ''' </summary>
    Private RegisterType As RegisterOfficeTypes
    ''' <summary>
    ''' Set True only by RegisterOffice, for a DOCS or PROCS file whose check-in returned 0 or -55;
    ''' this is what makes RunWorkerCompleted show BtCreate.
    ''' </summary>
    Private CanCheckInCheckOut As Boolean

    Public Sub New()
        InitializeComponent()
        ' Without this, the ReportProgress calls in DoWork would throw InvalidOperationException.
        BackgroundWorker1.WorkerReportsProgress = True
        AddHandler BackgroundWorker1.DoWork, AddressOf backgroundWorker1_DoWork
        AddHandler BackgroundWorker1.RunWorkerCompleted, AddressOf backgroundWorker1_RunWorkerCompleted
        AddHandler BackgroundWorker1.ProgressChanged, AddressOf backgroundWorker1_ProgressChanged
        SucessLoggedIn = Common.GetContext().Login(Nothing, True)
        If Not SucessLoggedIn Then
            Me.Visible = False
        End If
        ' Runs even after a failed login, so the controls and result fields start from a known
        ' state.
        ClearControls()
    End Sub

    Public Sub ClearControls()
        ' With Maximum 4 and Step 1, the two ReportProgress calls move the bar to 2, and a
        ' completed run sets it straight to 4.
        ProgressBar1.Maximum = 4
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        ProgressBar1.Step = 1
        ProgressBar1.Style = ProgressBarStyle.Continuous
        ' This text remains only if no progress report arrives; the first report replaces it with
        ' the login label.
        Label1.Text = Common.GetResource("Error_Connect_Server")
        Label2.Text = ""
        BtClose.Text = Common.GetResource("Button_Close")
        _resultSucessMessage = ""
        _resultErrorMessage = ""
        BtCreate.Visible = False
        ' A fresh run therefore does a plain check-in, and the check-out variant is reached only
        ' through BtCreate.
        RegisterType = RegisterOfficeTypes.CheckIn
        CanCheckInCheckOut = False
    End Sub

    Public Sub Start()
        ' RunWorkerAsync throws InvalidOperationException while the worker is still busy, so Start
        ' must not overlap a run that BtCreate began.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub backgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        ' ProgressChanged is raised on the thread that started the worker, so the labels can be
        ' updated from there without Invoke.
        worker.ReportProgress(1)
        Select Case HostApplicationTypeName
            Case "Outlook"
                worker.ReportProgress(2)
                If OutlookSaveMode = OutlookSave.ToDoc Then
                    RegisterMailInDoc()
                Else
                    RegisterMailInRegisterArea()
                End If
            Case "Microsoft Word", "Microsoft Excel", "Microsoft PowerPoint"
                worker.ReportProgress(2)
                RegisterOffice(RegisterType)
            Case Else
                ' No result message is set on this path, so the completion handler shows the
                ' success label with an empty Label2.
                MessageBox.Show(Common.GetResource("Error_Invalid_Operation") & " " & HostApplicationTypeName, "BelroZo")
        End Select

    End Sub 'backgroundWorker1_DoWork

    ' This method handles the ProgressChanged event. It should change   
    ' the value of the ProgressBar and  Label.  
    Private Sub backgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' Steps the bar once for each report, whatever the percentage; the percentage only chooses
        ' the label text.
        ProgressBar1.PerformStep()
        Select Case e.ProgressPercentage
            Case 1
                Label1.Text = Common.GetResource("Label_Login")
            Case 2
                Label1.Text = Common.GetResource("Label_Save_Data")
        End Select
    End Sub 'backgroundWorker1_ProgressChanged

    ' This method handles the RunWorkerCompleted event.   
    ' It is called when the BackgroundWorker is completed,   
    ' when RunWorkerAsync completes, or  is canceled..  
    Private Sub backgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Each upload routine catches its own exceptions, so failures inside them arrive as result
        ' messages rather than through e.Error.
        If Not (e.Error Is Nothing) Then
            MessageBox.Show(e.Error.Message)
        ElseIf e.Cancelled Then
            Label1.Text = Common.GetResource("Label_Cancelled_Operation")
        Else
            ' This label appears whenever the worker returns without an exception; whether the
            ' upload worked is shown by Label2's text and colour.
            Label1.Text = Common.GetResource("Label_Operation_Succeeded")
            ProgressBar1.Value = ProgressBar1.Maximum
            ' When both messages are empty, for example when no mail inspector was open, Label2 is
            ' blank and red.
            If _resultSucessMessage <> "" Then
                Label2.Text = _resultSucessMessage
                Label2.ForeColor = Color.Green
            Else
                Label2.Text = _resultErrorMessage
                Label2.ForeColor = Color.Red
            End If

            Me.Focus()
        End If

        ' After the second run RegisterType is CheckOutCheckIn, so the button hides even though
        ' CanCheckInCheckOut is still True from the first run.
        If RegisterType = RegisterOfficeTypes.CheckIn AndAlso CanCheckInCheckOut Then
            'se possivel, permitir o checkout/ checkin
            BtCreate.Visible = True
            BtCreate.Select()
        Else
            'fechar a janela
            BtCreate.Visible = False
            BtClose.Select()
        End If
    End Sub 'backgroundWorker1_RunWorkerCompleted

    ''' <summary>
    ''' Reads Belrozo custom properties from the active document, closes it, and uploads its bytes:
    ''' a check-in when BelroZo_DocFileID is set, the register area otherwise. On success the temp
    ''' copy is deleted and the document stays closed; on failure it is reopened.
    ''' </summary>
    Private Sub RegisterOffice(Type As RegisterOfficeTypes)
        ' Declared as Object so that ActiveDocument, SaveAs, Close and FullName are late-bound
        ' calls that work the same for all three hosts.
        Dim App As Object = Nothing
        Dim doc As Object = Nothing

        Dim CustomPropertiesCount As Integer = 0
        Dim Answer As Integer = -1
        Dim FolderName As String = ""
        Dim BelroZoFileID As String = ""
        Dim BelroZoDocID As String = ""
        Dim BelroZoProcID As String = ""
        Dim BelroZoRecordType As String = ""
        Dim BelroZoEntityID As String = ""
        Dim BelroZoClassificationNodeID As String = ""
        Dim HasBelroZoData As Boolean = False
        Dim TempFileName As String = ""
        Dim FileName As String = ""
        Dim ds As DataSet = Nothing

        ' Reading ActiveDocument, ActiveWorkbook or ActivePresentation throws when nothing is
        ' open; the routine then exits without setting a result message.
        Try
            'Get host application
            Select Case HostApplicationTypeName
                Case "Microsoft Word"
                    App = CType(HostApplication, Word.Application)
                    doc = App.ActiveDocument
                Case "Microsoft Excel"
                    App = CType(HostApplication, Excel.Application)
                    doc = App.ActiveWorkbook
                Case "Microsoft PowerPoint"
                    App = CType(HostApplication, PowerPoint.Application)
                    doc = App.ActivePresentation
                Case Else
                    App = Nothing
            End Select
        Catch ex As Exception
            MessageBox.Show(Common.GetResource("Error_No_Doc_Open"))
            Exit Sub
        End Try

        Try
            If App IsNot Nothing Then
                If doc IsNot Nothing Then
                    'save on temp folder with other name until login
                    FolderName = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Belrozo"

                    ' The first SaveAs writes a copy into this folder under doc.Name. The second
                    ' SaveAs rebinds the document to FileName, so the disk file is current when
                    ' its bytes are read below.
                    If My.Computer.FileSystem.DirectoryExists(FolderName) = False Then
                        My.Computer.FileSystem.CreateDirectory(FolderName)
                    End If

                    'Get file name
                    FileName = doc.FullName

                    'Verify if file is already save in disk
                    If Path.GetExtension(FileName) = "" Then
                        ' FullName has no extension until the document is saved (for example
                        ' "Document1"). Exiting here leaves the document open, and the Finally
                        ' block skips the reopen because the extension is empty.
                        _resultErrorMessage = String.Format("{0}" & vbCrLf & "{1}", Common.GetResource("Error_Sending_To_Belrozo"), Common.GetResource("Msg_Must_Save_word"))
                        Exit Sub
                    End If

                    'Set new filename for temp file
                    TempFileName = FolderName & "\" & doc.Name

                    'Save as temp file
                    doc.SaveAs(TempFileName)

                    'Resave file as original name
                    doc.SaveAs(FileName)

                    'Get properties from active document
                    CustomPropertiesCount = OfficeFunctions.CountingCustomProperties(doc)
                    ' Custom properties are indexed from 1. Each recognised name is read back by
                    ' name, and any property that is absent leaves its variable as "".
                    If CustomPropertiesCount > 0 Then
                        For i = 1 To CustomPropertiesCount
                            Select Case OfficeFunctions.GetCustomPropertyName(doc, i)
                                Case "BelroZo_RecordType"
                                    BelroZoRecordType = OfficeFunctions.GetCustomPropertyValue(doc, "BelroZo_RecordType")
                                Case "BelroZo_DocFileID"
                                    BelroZoFileID = OfficeFunctions.GetCustomPropertyValue(doc, "BelroZo_DocFileID")
                                Case "BelroZo_DocID"
                                    BelroZoDocID = OfficeFunctions.GetCustomPropertyValue(doc, "BelroZo_DocID")
                                Case "BelroZo_ProcID"
                                    BelroZoProcID = OfficeFunctions.GetCustomPropertyValue(doc, "BelroZo_ProcID")
                                Case "BelroZo_EntityID"
                                    BelroZoEntityID = OfficeFunctions.GetCustomPropertyValue(doc, "BelroZo_EntityID")
                                Case "BelroZo_ClassificationNodeID"
                                    BelroZoClassificationNodeID = OfficeFunctions.GetCustomPropertyValue(doc, "BelroZo_ClassificationNodeID")
                            End Select
                        Next
                    End If

                    ' The document is closed before its bytes are read; every path that does not
                    ' set HasBelroZoData reopens it in Finally.
                    doc.Close()

                    ' The server receives only the file name without its folder, for example
                    ' "Report.docx" from a path in the user's documents folder.
                    Dim Name As String = Path.GetFileName(FileName)

                    ' The bytes come from the original path, not the temp copy, after the document
                    ' has been closed.
                    Dim Bytes() As Byte = IO.File.ReadAllBytes(FileName)

                    ' An empty BelroZo_DocFileID means the file was never filed, so it goes to the
                    ' register area instead.
                    If BelroZoFileID <> "" Then
                        'Set automatically type belrozo
                        If BelroZoRecordType = "" Then
                            ' A file ID with no record type is treated as DOCS, which decides
                            ' which not-in-checkout message is built below.
                            BelroZoRecordType = "DOCS"
                        End If

                        Dim IsDocClosed As Boolean = False
                        ' The closed-state lookup needs a DocID. DsValid guards the access to
                        ' Rows(0), and only the string "1" counts as closed.
                        If Not String.IsNullOrEmpty(BelroZoDocID) Then
                            ds = Services.ListDocs(BelroZoDocID, False, False, False, False, False, False, False, True)
                            If BelroZoFunctions.DsValid(ds) = True Then
                                IsDocClosed = (ds.Tables(0).Rows(0)("IsClosed").ToString = "1")
                            End If
                        End If

                        If IsDocClosed = True Then
                            ' -57 is set locally here so that the Select below reuses its
                            ' closed-document branch without calling the server.
                            Answer = -57
                        ElseIf Type = RegisterOfficeTypes.CheckOutCheckIn Then
                            ' Reached only on the second run that BtCreate starts, after the first
                            ' run reopened the document.
                            Answer = Services.CheckOutCheckIn(BelroZoDocID, BelroZoFileID, Name, Bytes)
                        Else
                            Answer = Services.CheckIn(BelroZoDocID, BelroZoFileID, Name, Bytes)
                        End If

                        Select Case Answer
                            ' Any positive answer is a successful check-in and is the only case
                            ' that sets HasBelroZoData in this branch.
                            Case Is > 0
                                _resultSucessMessage = String.Format(Common.GetResource("Sucess_CheckIn"), Name)
                            Case -56
                                _resultErrorMessage = String.Format(Common.GetResource("Error_File_In_Checkout"), Name)
                            ' Only DOCS and PROCS records enable the check-out/check-in offer; any
                            ' other record type gets the generic message and no button.
                            Case 0, -55
                                Dim Instance As String = ""
                                Select Case BelroZoRecordType
                                    Case "DOCS"
                                        CanCheckInCheckOut = True
                                        ' Queries again to build the "DocNumber - Subject" text,
                                        ' for example "123 - Budget"; Instance stays empty if the
                                        ' dataset is invalid.
                                        ds = Services.ListDocs(BelroZoDocID, False, False, False, False, False, False, False, True)
                                        If BelroZoFunctions.DsValid(ds) = True Then
                                            Instance = ds.Tables(0).Rows(0)("DocNumber").ToString() & " - " & ds.Tables(0).Rows(0)("Subject").ToString()
                                        End If
                                        _resultErrorMessage = String.Format(Common.GetResource("Error_File_Not_In_Checkout_Docs"), Name, Instance)
                                    Case "PROCS"
                                        CanCheckInCheckOut = True
                                        ds = Services.ListProcs(BelroZoProcID, False, False, False, False, False, False, False, True)
                                        If BelroZoFunctions.DsValid(ds) = True Then
                                            Instance = ds.Tables(0).Rows(0)("ProcNumber").ToString() & " - " & ds.Tables(0).Rows(0)("Subject").ToString()
                                        End If
                                        _resultErrorMessage = String.Format(Common.GetResource("Error_File_Not_In_Checkout_Procs"), Name, Instance)
                                    Case Else
                                        _resultErrorMessage = String.Format(Common.GetResource("Error_File_Not_In_Checkout"), Name)
                                End Select
                            Case -57
                                Dim Instance As String = ""
                                ds = Services.ListDocs(BelroZoDocID, False, False, False, False, False, False, False, True)
                                If BelroZoFunctions.DsValid(ds) = True Then
                                    Instance = ds.Tables(0).Rows(0)("DocNumber").ToString() & " - " & ds.Tables(0).Rows(0)("Subject").ToString()
                                End If
                                _resultErrorMessage = String.Format(Common.GetResource("Error_Doc_IsClosed"), Name, Instance)
                                ' This code runs on the worker thread, so the button change is
                                ' marshalled to the UI thread through Invoke.
                                BtCreate.Invoke(Sub() BtCreate.Enabled = False)
                            Case Else
                                ' Every other answer, including negative codes not handled above,
                                ' is turned into text by ProcessLoginError.
                                _resultErrorMessage = BelroZoFunctions.ProcessLoginError(Answer)
                        End Select

                        ' HasBelroZoData decides the Finally step: true deletes the temp copy,
                        ' false reopens the original.
                        If Answer > 0 Then
                            ' Any non-positive answer leaves HasBelroZoData False, so the Finally
                            ' block reopens the original document.
                            HasBelroZoData = True
                        End If
                    Else
                        'Save in register area
                        Answer = Services.SaveFileToRegisterArea(BelroZoFileID, Name, Bytes)
                        ' BelroZoFileID is always "" in this branch. A login-error text takes
                        ' precedence; otherwise a negative answer is a save error, 0 is an update
                        ' error, 1 is an update and any value above 1 is a new save.
                        If BelroZoFunctions.ProcessLoginError(Answer) <> "" Then
                            _resultErrorMessage = BelroZoFunctions.ProcessLoginError(Answer)
                        Else
                            Select Case Answer
                                Case Is < 0
                                    _resultErrorMessage = Common.GetResource("Error_Saving_File")
                                Case 0
                                    _resultErrorMessage = Common.GetResource("Error_Updating_File")
                                Case 1
                                    _resultSucessMessage = Common.GetResource("Sucess_Update")
                                    HasBelroZoData = True
                                Case Else
                                    _resultSucessMessage = Common.GetResource("Sucess_Save")
                                    HasBelroZoData = True
                            End Select
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            ' Whatever stage failed, HasBelroZoData is cleared so Finally tries to reopen the
            ' original file.
            BelroZoFunctions.ErrorLog(ex, "Form Progress - RegisterOffice")
            ' The exception text is appended to the generic send error, so Label2 shows both.
            _resultErrorMessage = Common.GetResource("Error_Sending_To_Belrozo") & " " & ex.Message
            ' This also covers failures after a successful upload, such as an exception while
            ' building a message.
            HasBelroZoData = False
        Finally
            'Delete temp file
            Try
                ' True only after a positive check-in or a register-area answer of at least 1; in
                ' that case the document stays closed and only the temp copy is removed.
                If HasBelroZoData Then
                    Try
                        If My.Computer.FileSystem.FileExists(TempFileName) Then
                            My.Computer.FileSystem.DeleteFile(TempFileName)
                        End If
                    Catch exc As Exception
                        BelroZoFunctions.ErrorLog(exc, "Form Progress - RegisterOffice Delete temp file: " & TempFileName)
                    End Try
                Else
                    ' An empty FileName, from a failure before FullName was read, or an unsaved
                    ' document, gives no extension, so nothing is reopened.
                    If Not String.IsNullOrEmpty(Path.GetExtension(FileName)) Then
                        'reopen document
                        ReopenFile(FileName, doc, App)
                    End If
                End If
            Catch exc As Exception
                ' Reopen failures are both logged and shown, because the user's document would
                ' otherwise stay closed without notice.
                BelroZoFunctions.ErrorLog(exc, "Form Progress - RegisterOffice - ReopenFile")
                MessageBox.Show(exc.Message)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Saves each selected Outlook item to the register area and, for mail items, writes a .msg
    ''' copy to the temp folder and marks the item with the BelrozoControled property.
    ''' </summary>
    Private Sub RegisterMailInRegisterArea()
        ' Late-bound as Object so the later call to ActiveExplorer.Selection needs no interop
        ' cast.
        Dim App As Object = Nothing
        Dim ItemsSelected As List(Of OutlookItem) = Nothing
        Dim Answer As Integer
        Dim ErrorMessage As String = ""
        Dim tempFileName As String = ""
        Dim EntryID As String = ""

        Try
            App = CType(HostApplication, Outlook.Application)

            'Get selected items info
            ItemsSelected = OutlookItem.LoadSelectedFiles(App, ErrorMessage)

            ' A non-empty ErrorMessage is thrown so the Catch block logs and shows it like any
            ' other failure.
            If ErrorMessage <> "" Then
                Throw New Exception(ErrorMessage)
            Else
                'save on BelroZo
                For Each ItemSent As OutlookItem In ItemsSelected
                    With ItemSent
                        ' Items are sent one at a time; items saved before a failure stay saved.
                        Answer = Services.SaveOutlookFileToRegisterArea(ItemSent)

                        If Answer > 0 Then
                            'Belrozo file created, create temp file and flag email as saved in Belrozo
                            If ItemSent.MailItem IsNot Nothing Then
                                ' EntryID names the temp .msg file. When it is empty, a
                                ' ddMMyyyyHHmmssff timestamp, down to hundredths of a second, is
                                ' used instead.
                                EntryID = .MailItem.EntryID 'Unique ID for each mail item
                                If String.IsNullOrEmpty(EntryID) Then
                                    EntryID = DateTime.Now.ToString("ddMMyyyyHHmmssff")
                                End If

                                ' The previous item's copy goes before its name is replaced; Finally
                                ' deletes the last one.
                                If tempFileName <> "" AndAlso My.Computer.FileSystem.FileExists(tempFileName) Then My.Computer.FileSystem.DeleteFile(tempFileName)
                                ' Each item's copy goes into the system temp folder, for example
                                ' "<EntryID>.msg".
                                tempFileName = System.IO.Path.GetTempPath() & EntryID & ".msg"

                                'Save file to disk and add property
                                CType(.MailItem, Microsoft.Office.Interop.Outlook._MailItem).SaveAs(tempFileName, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSG)

                                ' The yes/no user property set to True marks the mail item as
                                ' already filed.
                                BelroZoFunctions.SetMailProperty(.MailItem, New MailProperty With {
                                    .Name = "BelrozoControled",
                                    .Type = Microsoft.Office.Interop.Outlook.OlUserPropertyType.olYesNo,
                                    .Value = True
                                }, True)
                            End If
                        ElseIf BelroZoFunctions.ProcessLoginError(Answer) <> "" Then
                            ' A login error stops the whole loop, because the following items
                            ' would fail the same way.
                            _resultErrorMessage = BelroZoFunctions.ProcessLoginError(Answer)
                            Exit Sub
                        ElseIf Answer < 0 Then
                            ' Appends the subject and recipient of the first item that failed and
                            ' stops; an answer of 0 without a login error falls through and the
                            ' loop continues.
                            _resultErrorMessage &= Common.GetResource("Error_Add_Email") & ": " & .Subject & " (" & .ToName & ")"
                            Exit Sub
                        End If
                    End With
                Next
            End If

            ' The count comes from the explorer's current selection, not from the number of items
            ' sent, and is reached only when the loop finished without exiting.
            _resultSucessMessage = String.Format(Common.GetResource("Label_Add_Emails"), App.ActiveExplorer.Selection.Count.ToString())
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "Form Progress - RegisterMailInRegisterArea")
            MessageBox.Show(ex.Message)
        Finally
            Try
                ' Removes the last item's temp copy; earlier copies were deleted inside the loop.
                If Not String.IsNullOrEmpty(tempFileName) Then
                    If My.Computer.FileSystem.FileExists(tempFileName) Then
                        My.Computer.FileSystem.DeleteFile(tempFileName)
                    End If
                End If
            Catch exc As Exception
                BelroZoFunctions.ErrorLog(exc, "Form Progress - RegisterMailInRegisterArea Delete temp file: " & tempFileName)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Checks the mail open in the active inspector window back into the server document named by
    ''' its DocID and FileID user properties, sending it as a .msg file.
    ''' </summary>
    Private Sub RegisterMailInDoc()
        Dim App As Outlook.Application = Nothing
        Dim Inspector As Outlook.Inspector = Nothing
        Dim EmailItem As Outlook.MailItem = Nothing

        Dim DocID As String = ""
        Dim FileID As String = ""
        Dim FileName As String = ""
        Dim tempFileName As String = ""
        Dim Answer As Integer = Nothing

        Try
            App = CType(HostApplication, Outlook.Application)
            If Not App Is Nothing Then
                ' ActiveInspector is Nothing when no mail window is open; the routine then sets no
                ' message and the result label stays blank.
                Inspector = App.ActiveInspector
            End If

            If Not Inspector Is Nothing Then
                ' TryCast leaves EmailItem as Nothing for items that are not mail, so they are
                ' skipped without an error.
                EmailItem = TryCast(Inspector.CurrentItem, Outlook.MailItem)
                If Not EmailItem Is Nothing Then
                    'Get temp file to disk with current email 
                    tempFileName = My.Computer.FileSystem.GetTempFileName()
                    My.Computer.FileSystem.DeleteFile(tempFileName)
                    tempFileName = tempFileName.Replace(".tmp", ".msg")

                    'Save file to disk 
                    CType(EmailItem, Microsoft.Office.Interop.Outlook._MailItem).SaveAs(tempFileName, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSG)

                    'Get name for emai if hasn't subject
                    If EmailItem.Subject <> "" Then
                        ' A leading "FW: " is removed from the subject before it is turned into a
                        ' file name with a .msg extension.
                        FileName = BelroZoFunctions.ParseEmailSubjectToFileName(EmailItem.Subject.ToString().Replace("FW: ", ""), "msg")
                    Else
                        ' Mail without a subject gets a localised placeholder name.
                        FileName = Common.GetResource("Label_No_Subject_Email") & ".msg"
                    End If

                    'Verify it already has filed properties
                    If Not EmailItem.UserProperties.Find("DocID") Is Nothing AndAlso Not EmailItem.UserProperties.Find("FileID") Is Nothing Then
                        DocID = EmailItem.UserProperties.Find("DocID").Value
                        FileID = EmailItem.UserProperties.Find("FileID").Value
                    End If

                    'Load binary to send to serivce
                    Dim Bytes() As Byte = IO.File.ReadAllBytes(tempFileName)

                    ' The upload also needs a non-empty file; if any condition fails, no result
                    ' message is set.
                    If DocID <> "" AndAlso FileID <> "" AndAlso Bytes.Length > 0 Then
                        'Check in file to the document
                        Answer = Services.CheckIn(DocID, FileID, FileName, Bytes)
                        Select Case Answer
                            Case Is > 0
                                'Close message
                                EmailItem.Close(Microsoft.Office.Interop.Outlook.OlInspectorClose.olSave)
                                _resultSucessMessage = String.Format(Common.GetResource("Sucess_CheckIn"), FileName)
                            ' 0 and -55 both show the not-in-checkout message, but mail has no
                            ' check-out/check-in retry because CanCheckInCheckOut is not set here.
                            Case 0
                                _resultErrorMessage = String.Format(Common.GetResource("Error_File_Not_In_Checkout"), FileName)
                            Case -55
                                _resultErrorMessage = String.Format(Common.GetResource("Error_File_Not_In_Checkout"), FileName)
                            Case -56
                                _resultErrorMessage = String.Format(Common.GetResource("Error_File_In_Checkout"), FileName)
                            Case Else
                                _resultErrorMessage = BelroZoFunctions.ProcessLoginError(Answer)
                        End Select
                    End If
                End If
            End If
        Catch ex As System.Exception
            BelroZoFunctions.ErrorLog(ex, "Form Progress - RegisterMailInDoc")
            MessageBox.Show(ex.Message)
        Finally
            'Delete temp file
            Try
                ' FileExists is False for an empty tempFileName, so this also works when no mail
                ' was saved.
                If My.Computer.FileSystem.FileExists(tempFileName) Then
                    My.Computer.FileSystem.DeleteFile(tempFileName)
                End If
            Catch ex As Exception
                BelroZoFunctions.ErrorLog(ex, "Form Progress - RegisterMailInDoc. Delete temp file: " & tempFileName)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Resetting RegisterType before closing means a reused form starts with a plain check-in.
    ''' </summary>
    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        'Close the form
        RegisterType = RegisterOfficeTypes.CheckIn
        Me.Close()
    End Sub

    ''' <summary>
    ''' The failed first run reopened the document, so the second run finds it active again. The
    ''' result messages are not cleared, but a new success message takes priority in the completion
    ''' handler.
    ''' </summary>
    Private Sub BtCreate_Click(sender As Object, e As EventArgs) Handles BtCreate.Click
        'Checkout And save
        RegisterType = RegisterOfficeTypes.CheckOutCheckIn
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' doc and app are ByRef so that RegisterOffice's variables point to the reopened document; for
    ''' an unknown host name both are left unchanged.
    ''' </summary>
    Private Sub ReopenFile(filePath As String, ByRef doc As Object, ByRef app As Object)
        Select Case HostApplicationTypeName
            Case "Microsoft Word"
                app = CType(HostApplication, Word.Application)
                doc = app.Documents.Open(filePath)
            Case "Microsoft Excel"
                app = CType(HostApplication, Excel.Application)
                doc = app.Workbooks.Open(filePath)
            Case "Microsoft PowerPoint"
                app = CType(HostApplication, PowerPoint.Application)
                doc = app.Presentations.Open(filePath)
        End Select
    End Sub

End Class
