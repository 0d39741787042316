' Copies tasks returned by the service into the default Outlook tasks folder on a background
' worker while the form shows progress. Start reads HostApplicationTypeName, loads ds, sizes the
' progress bar and starts the worker, so HostApplication must be set before Start. For each row,
' the worker looks for an existing task by its BelroZoTaskID user property and either updates it
' or creates a new one, reporting progress before each row. The completed handler then shows the
' error, the cancellation or the result.
Imports System.ComponentModel

Imports Outlook = Microsoft.Office.Interop.Outlook
Public Class ImportTasks

	''' <summary>
	''' With HostApplicationTypeName you control which application type hosts the import.
	''' </summary>
	Public HostApplicationTypeName As String
	''' <summary>
	''' Late-bound: Session.GetDefaultFolder and CreateItem are called on it from the worker, so for
	''' "Outlook" it must be an Outlook application object.
	''' </summary>
	Public HostApplication As Object
	Public SucessLoggedIn As Boolean

	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		BackgroundWorker1.WorkerReportsProgress = True
		BackgroundWorker1.WorkerSupportsCancellation = True

		AddHandler BackgroundWorker1.DoWork, AddressOf Me.backgroundWorker1_DoWork
		AddHandler BackgroundWorker1.RunWorkerCompleted, AddressOf Me.backgroundWorker1_RunWorkerCompleted
		AddHandler BackgroundWorker1.ProgressChanged, AddressOf Me.backgroundWorker1_ProgressChanged

		SucessLoggedIn = GetContext().Login()


	End Sub
	Dim _resultSucessMessage As String
	Dim _resultErrorMessage As String
	''' <summary>
	''' Filled by Start on the UI thread and read row by row on the worker thread.
	''' </summary>
	Dim ds As DataSet
	''' <summary>
	''' The progress bar is set up only when the data set is valid. The worker is started only
	''' when the task table came back, else the form stays open on the connection error.
	''' </summary>
	Public Sub Start()
		Label1.Text = GetResource("Error_Connect_Server")

		Label2.Text = ""
		BtClose.Text = GetResource("Button_Close")
		' Cleared on each Start so a previous run's text does not carry over into this run's
		' result.
		_resultSucessMessage = ""
		_resultErrorMessage = ""
		If HostApplicationTypeName = "Outlook" Then
			ds = Services.ListTasks

			If DsValid(ds) Then
				' One step per row, and ProgressChanged performs one step per call, so the bar is
				' full once the last row is reported.
				ProgressBar1.Maximum = ds.Tables.Item(0).Rows.Count
				ProgressBar1.Minimum = 0
				ProgressBar1.Value = 0
				ProgressBar1.Step = 1
				ProgressBar1.Style = ProgressBarStyle.Continuous
			End If
			If DsValid(ds, False) Then BackgroundWorker1.RunWorkerAsync()
		Else
			System.Windows.Forms.MessageBox.Show(GetResource("Error_Invalid_Operation") & " " & HostApplicationTypeName, "BelroZo")
		End If
	End Sub
	''' <summary>
	''' Runs on the worker thread; an exception thrown here reaches RunWorkerCompleted as e.Error.
	''' </summary>
	Private Sub backgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
		Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
		ImportTasksToOutlook(worker, e)
	End Sub

	Private Sub backgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)
		ProgressBar1.PerformStep()
		If ProgressBar1.Maximum > 0 Then
			' ProgressPercentage holds the zero-based row index rather than a percentage, so it is
			' divided by the row count. For example, with 10 rows and index 3, the result is 3 /
			' 10 = 0.3, which shows as "30% (subject)". The first row always shows 0%.
			Dim percDiff As Decimal = (e.ProgressPercentage / ProgressBar1.Maximum)
			Label1.Text = CStr(Decimal.Round(percDiff * 100, 0)) & "% (" & e.UserState.ToString & ")"
		End If
	End Sub
	Private Sub backgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
		' Errors are checked first, so a failed run leaves the labels showing progress text rather
		' than success.
		If e.[Error] IsNot Nothing Then
			System.Windows.Forms.MessageBox.Show(e.[Error].Message)
		ElseIf e.Cancelled Then
			Label1.Text = GetResource("Label_Cancelled_Operation")
		Else
			Label1.Text = GetResource("Label_Operation_Succeeded")
			ProgressBar1.Value = ProgressBar1.Maximum
			' The success text wins if it is set; if both texts are empty, Label2 is blank in red.
			If _resultSucessMessage <> "" Then
				Label2.Text = _resultSucessMessage
				Label2.ForeColor = Color.Green
			Else
				Label2.Text = _resultErrorMessage
				Label2.ForeColor = Color.Red
			End If
			Focus()
		End If
	End Sub

	Private Sub ImportTasksToOutlook(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs)

		Try
		Dim tasksFolder As Outlook.MAPIFolder = HostApplication.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)
		Dim items As Outlook.Items = tasksFolder.Items
		Dim TaskItem As Outlook.TaskItem = Nothing
		Dim iCount As Integer = 0
		For Each row As DataRow In ds.Tables.Item(0).Rows
			worker.ReportProgress(iCount, row("Subject").ToString)
			Try
				' Matches on the BelroZoTaskID user property written when a task is added. A
				' failed lookup is ignored and leaves TaskItem Nothing, so the row is added as a
				' new task.
				TaskItem = tasksFolder.Items.Find("[BelroZoTaskID]=""" & row("TaskID").ToString & """")
			Catch ex As Exception

			End Try
			If TaskItem Is Nothing Then '  add task
				AddNewOutlookTask(row)
			Else ' update task
				UpdateOutlookTask(row, TaskItem)
			End If
			' Reset so that a failed Find on the next row, which is swallowed, cannot leave this
			' row's item in place and update the wrong task.
			TaskItem = Nothing
			iCount += 1
			' Checked only after a row is finished, so a cancel never leaves a row half written.
			If worker.CancellationPending Then
				e.Cancel = True
				Exit For
			End If
		Next

		Catch ex As Exception
			' Thrown on, so the completed handler shows it instead of the success.
			Throw
		End Try

	End Sub

	''' <summary>
	''' Sets the status to not started and copies dates and the reminder only when they are not
	''' DBNull. The body is Comments followed by the contact and entity block.
	''' </summary>
	Private Sub AddNewOutlookTask(ByVal row As DataRow)
		Dim ti As Outlook.TaskItem = HostApplication.CreateItem(Outlook.OlItemType.olTaskItem)
		With row
			ti.Subject = row("Subject").ToString
			ti.Status = Outlook.OlTaskStatus.olTaskNotStarted
			If row("StartDate") IsNot DBNull.Value Then
				ti.StartDate = row("StartDate")
			End If
			If row("EndDate") IsNot DBNull.Value Then
				ti.DueDate = row("EndDate")
			End If
			If row("AlertDate") IsNot DBNull.Value Then
				ti.ReminderSet = True
				ti.ReminderTime = row("AlertDate")
				ti.ReminderPlaySound = True
			End If
			Dim body As String = .Item("Comments").ToString
			body = body & AddRelevantInfo(row)
			ti.Body = body
			' These two user properties are what the Find in ImportTasksToOutlook matches later
			' imports against.
			ti.UserProperties.Add("BelroZoTaskID", Outlook.OlUserPropertyType.olNumber)
			ti.UserProperties("BelroZoTaskID").Value = .Item("TaskID").ToString
			ti.UserProperties.Add("BelroZoTaskDateEdit", Outlook.OlUserPropertyType.olDateTime)
			ti.UserProperties("BelroZoTaskDateEdit").Value = .Item("DateEdit")
			ti.Save()
		End With
	End Sub
	''' <summary>
	''' Starts with two line breaks to separate the block from Comments. The contact section is
	''' added only when ContactID is set, and the entity section only when EntityID is set; with
	''' neither, just the two line breaks are returned.
	''' </summary>
	Private Function AddRelevantInfo(ByVal row As DataRow) As String
		Dim info As String = vbCrLf & vbCrLf
		If row("ContactID") IsNot DBNull.Value Then
			info = info & "Dados do Contacto " & vbCrLf
			info &= "Nome: " & row("ContactName").ToString & vbCrLf
			If row("ContactPhone") IsNot DBNull.Value Then info &= "Telefone: " & row("ContactPhone").ToString & vbCrLf
			If row("ContactMobilePhone") IsNot DBNull.Value Then info &= "Telemóvel: " & row("ContactMobilePhone").ToString & vbCrLf
			If row("ContactEmail") IsNot DBNull.Value Then info &= "Email: " & row("ContactEmail").ToString & vbCrLf

		End If
		If row("EntityID") IsNot DBNull.Value Then
			info = info & vbCrLf & "Dados da Entidade " & vbCrLf
			' Puts the entity ID in parentheses before the name, for example "Nome: (42) Name".
			info &= "Nome: (" & row("EntityID").ToString & ") " & row("EntityExternalName").ToString & vbCrLf
			If row("EntityPhone") IsNot DBNull.Value Then info &= "Telefone: " & row("EntityPhone").ToString & vbCrLf
			If row("EntityEmail") IsNot DBNull.Value Then info &= "Email: " & row("EntityEmail").ToString & vbCrLf

		End If
		Return info
	End Function

	''' <summary>
	''' Overwrites the subject, resets the status and replaces the body. Dates and the reminder left
	''' DBNull in the row keep their current values on the task.
	''' </summary>
	Private Sub UpdateOutlookTask(ByVal row As DataRow, itemTask As Outlook.TaskItem)
		With row
			itemTask.Subject = row("Subject").ToString
			itemTask.Status = Outlook.OlTaskStatus.olTaskNotStarted
			If row("StartDate") IsNot DBNull.Value Then
				itemTask.StartDate = row("StartDate")
			End If
			If row("EndDate") IsNot DBNull.Value Then
				itemTask.DueDate = row("EndDate")
			End If
			If row("AlertDate") IsNot DBNull.Value Then
				itemTask.ReminderSet = True
				itemTask.ReminderTime = row("AlertDate")
				itemTask.ReminderPlaySound = True
			End If
			Dim body As String = .Item("Comments").ToString
			body = body & AddRelevantInfo(row)
			itemTask.Body = body
			itemTask.UserProperties.Add("BelroZoTaskID", Outlook.OlUserPropertyType.olNumber)
			itemTask.UserProperties("BelroZoTaskID").Value = .Item("TaskID").ToString
			itemTask.UserProperties.Add("BelroZoTaskDateEdit", Outlook.OlUserPropertyType.olDateTime)
			itemTask.UserProperties("BelroZoTaskDateEdit").Value = .Item("DateEdit")
			itemTask.Save()
			itemTask.UserProperties("BelroZoTaskID").Value = .Item("TaskID").ToString ' double 
			itemTask.UserProperties("BelroZoTaskDateEdit").Value = .Item("DateEdit") ' double 
			itemTask.Save()
		End With
	End Sub


	Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
		' CancelAsync only sets CancellationPending; the worker stops after the row in progress.
		BackgroundWorker1.CancelAsync()
		Me.Close()
	End Sub
End Class
