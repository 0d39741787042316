Imports System.Reflection
Imports System.Web.Services.Protocols
Imports System.IO
Imports AddinExpress.Outlook
Imports GaltaRio.Common

Public Module BelroZoFunctions

	''' <summary>
	''' Used only as the prefix of the errorInfo text given to ErrorLog, so entries from Application
	''' read "Info: BelrozoFunctions - Application".
	''' </summary>
	Const ClassName As String = "BelrozoFunctions"

	''' <summary>
	''' Maps the login codes -100 to -103 and -105 to Portuguese messages. Any other code, such as
	''' -104 or 0, matches no Case and returns an empty string, so a caller can test for "" to spot
	''' an unmapped code.
	''' </summary>
	Public Function ProcessLoginError(ByVal code As Integer) As String
		Dim errorMessage As String = ""
		Select Case code
			Case -100 : errorMessage = "O username não pode ser vazio."
			Case -101 : errorMessage = "Ocorreu um erro. (erro ao ler as variaveis de aplicação)."
			Case -102 : errorMessage = "Esta funcionalidade não se encontra correctamente configurada(app/domain)."
			Case -103 : errorMessage = "Dados de acesso inválidos."
			Case -105 : errorMessage = "Ocorreu um erro na aplicação."
		End Select


		Return errorMessage
	End Function

	''' <summary> Function to acess the App Vars </summary>
	''' <param name="Key">Name of the application variable</param>
	''' <returns>Object</returns>
	Public Function Application(ByVal Key As String) As Object
		Try
			' The first call fills the shared Common.ColApplicationVars from ListAppVars. While it
			' stays filled, later calls skip the load and only look up Key.
			If ColApplicationVars Is Nothing Then
				ColApplicationVars = New Collection
				Dim ds As DataSet = ListAppVars()
				If DsValid(ds) Then
					For Each dr As DataRow In ds.Tables(0).Rows
						' Type is compared in lower case, so "Integer" and "INTEGER" both take the
						' CInt branch, and a Value of "12" is stored as the Integer 12. If a
						' conversion fails or a Name is already a key, the exception goes to the
						' Catch below, which logs it. The rows added before that point stay
						' cached.
						Select Case dr("Type").ToString.ToLower
							Case "integer" : ColApplicationVars.Add(CInt(dr("Value")), CStr(dr("Name")))

							Case "string" : ColApplicationVars.Add(CStr(dr("Value")), CStr(dr("Name")))

							Case Else : ColApplicationVars.Add(dr("Value"), CStr(dr("Name")))
						End Select
					Next
				End If
			End If
		Catch ex As SoapException
			ErrorLog(ex, ClassName & " - Application")
		Catch ex As Exception
			ErrorLog(ex, ClassName & " - Application")
		End Try
		' Collection keys match regardless of letter case, so Application("maxsize") finds a
		' variable stored as "MaxSize".
		If ColApplicationVars.Count = 0 Then
			' Nothing was loaded: the next call loads again.
			ColApplicationVars = Nothing
			Application = Nothing
		ElseIf Not ColApplicationVars.Contains(Key) Then
			Application = Nothing
		Else
			Application = ColApplicationVars(Key)
		End If

	End Function

	''' <summary>
	''' Each call that has something to log appends one entry to a per-day file in My
	''' Documents\BelroZoOfficePluginLogs. The file is named Errorlog, then the current date as
	''' yyyy-MM-dd, then .txt.
	''' </summary>
	Public Sub ErrorLog(Optional ByVal exception As Object = Nothing, Optional ByVal errorInfo As String = "")
		Dim sw As StreamWriter = Nothing
		Dim logFolder As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
		Dim LogName As String = ""
		Dim currentErrorTime As String
		Dim fullMessage As String = ""

		LogName = "Errorlog" + DateTime.Now.ToString("yyyy-MM-dd") + ".txt"
		If exception IsNot Nothing Then
			' Message is read late-bound and before the Try. An argument that has no Message
			' member therefore makes this call throw instead of logging.
			fullMessage = exception.Message
		End If
		Try
			If fullMessage <> "" OrElse errorInfo <> "" Then
				logFolder += "\BelroZoOfficePluginLogs"
				If IO.Directory.Exists(logFolder) = False Then
					IO.Directory.CreateDirectory(logFolder)
				End If
				LogName = logFolder + "\" + LogName
				If IO.File.Exists(LogName) Then
					sw = New StreamWriter(LogName, True)
				Else
					sw = File.CreateText(LogName)
				End If
				currentErrorTime = System.DateTime.Now.ToShortTimeString
				If errorInfo <> "" Then errorInfo = ("Info: " & errorInfo & vbCrLf)
				If fullMessage <> "" Then fullMessage = "Message: " & fullMessage & vbCrLf & "StackTrace: " & exception.StackTrace
				' An entry is the short time, " - ", the Info line, a blank line, and then the
				' Message and StackTrace lines. The date appears only in the file name.
				sw.WriteLine(String.Format("{0} - {1}", currentErrorTime, errorInfo & vbCrLf & fullMessage))
				sw.WriteLine("_________________________________________________________________")
			End If
		Catch ex As Exception

		Finally
			' Close runs whether or not writing failed, so the daily file is released. Failures in
			' the writing steps are dropped by the empty Catch.
			If Not sw Is Nothing Then
				sw.Close()
				sw.Dispose()
				sw = Nothing
			End If
		End Try

	End Sub

	Public Function DsValid(ByVal ds As DataSet) As Boolean
		Return DsValid(ds, True)
	End Function

	''' <summary>
	''' Only Tables(0) is examined. A DataSet whose first table is empty but whose second has rows
	''' returns False when NeedsRows is True.
	''' </summary>
	Public Function DsValid(ByVal ds As DataSet, ByVal NeedsRows As Boolean) As Boolean
		' See if the dataset and given table are valid and optionally contain rows or not.
		If Not (ds Is Nothing) AndAlso ds.Tables.Count > 0 Then
			If NeedsRows Then
				If ds.Tables(0).Rows.Count > 0 Then
					DsValid = True
				Else
					DsValid = False
				End If
			Else
				DsValid = True
			End If
		Else
			DsValid = False
		End If
	End Function

	''' <summary>
	''' See if the data table is valid and optionally contains rows or not.
	''' </summary>
	''' <param name="dt"></param>
	''' <returns></returns>
	Public Function DtValid(ByVal dt As DataTable) As Boolean
		Return DtValid(dt, True)
	End Function

	''' <summary>
	''' See if the data table is valid and optionally contains rows or not.
	''' </summary>
	''' <param name="dt"></param>
	''' <param name="NeedsRows"></param>
	''' <returns></returns>
	Public Function DtValid(ByVal dt As DataTable, ByVal NeedsRows As Boolean) As Boolean
		If Not dt Is Nothing Then
			If NeedsRows Then
				If dt.Rows.Count > 0 Then
					DtValid = True
				Else
					DtValid = False
				End If
			Else
				DtValid = True
			End If
		Else
			DtValid = False
		End If
	End Function

End Module
