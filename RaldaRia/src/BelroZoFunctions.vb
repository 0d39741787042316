' Shared helpers for the add-in. They build file names from mail subjects, turn login result codes
' into resource messages, and write a category and tracking user properties onto Outlook mail.
' They also cache application variables read from the service, append document numbers to
' subjects, log errors to a daily text file, and check that service datasets hold rows. The
' mail-property path runs from SetMailProperty into SetMailPropertyDocID and back into
' SetMailProperty for the document number, and each method that reads the service checks its
' dataset with DsValid first. SetMailProperty, SetMailPropertyDocID and Application catch their
' failures and pass them to ErrorLog instead of raising them.
Imports System
Imports System.IO
Imports RaldaRia.OutlookActions
Imports AddinExpress.MSO
Imports OL = Microsoft.Office.Interop.Outlook

Public Module BelroZoFunctions

    ''' <summary>
    ''' Prefix for the location text that the mail-property methods pass to ErrorLog; Application
    ''' passes its own literal text instead.
    ''' </summary>
    Private Const ClassName As String = "BelrozoFunctions"

    Public Function ParseEmailSubjectToFileName(ByVal subject As String, ByVal fileExtension As String) As String
        ' The text after the last dot counts as an extension. "Offer 2.5" with "msg" becomes
        ' "Offer 2.msg". Only that last extension goes, so "Notes.txt.txt" becomes "Notes.txt.msg".
        ' The extension is passed without a leading dot.
        Dim result As String = Helpers.FileSystem.CreateValidFileName(subject, False)
        If System.IO.Path.HasExtension(result) Then
            ' GetExtension includes the dot, so removing its length also drops the old dot before
            ' the next line adds a new one.
            result = result.Remove(result.Length - System.IO.Path.GetExtension(result).Length)
        End If

        result = result & "." & fileExtension
        Return result
    End Function

    'Error strings for belrozo login process
    Public Function ProcessLoginError(ByVal code As Integer) As String
        Dim result As String = ""
        ' The specific codes are matched before the Case Is < 0 branch. So -103 and -104 share one
        ' message, any other negative code such as -1 or -106 gets the generic authentication
        ' message, and zero or a positive code returns the empty string set above.
        Select Case code
            Case -100
                result = GetResource("Error_Login_EmptyUserName")
            Case -101
                result = GetResource("Error_Login_ReadConfiguration")
            Case -102
                result = GetResource("Error_Login_NotConfigured")
            Case -103, -104
                result = GetResource("Error_Login_InvalidAccessData")
            Case -105
                result = GetResource("Error_Login_Application")
            Case Is < 0
                result = GetResource("Error_Login_Authentication")
        End Select

        Return result
    End Function

    ''' <summary>
    ''' The assignment replaces all existing categories. An error is logged, not raised.
    ''' </summary>
    Public Sub SetMailProperty(ByVal mailItem As OL.MailItem, ByVal prop As MailProperty, Optional ByVal includeCategory As Boolean = True)
        ' A missing item or property is ignored without logging.
        If mailItem Is Nothing OrElse prop Is Nothing Then
            Return
        End If

        Try
            ' The item is saved before and after the change; an exception from either save skips
            ' the remaining steps and is only logged.
            mailItem.Save()
            If includeCategory Then
                ' includeCategory stays at its default True when SetMailPropertyDocID calls back
                ' for the document number, so that call sets the category again.
                mailItem.Categories = GetResource("Label_Controled")
            End If
            ' This name goes through the DocID path so that BelrozoDocNumber is kept in step
            ' with it.
            If prop.Name = "BelrozoDocID" Then
                SetMailPropertyDocID(mailItem, prop)
            Else
                ' Any other name is written as a user property of the given type and value.
                mailItem.UserProperties.Add(prop.Name, prop.Type).Value = prop.Value
            End If
            mailItem.Save()
        Catch ex As Exception
            ErrorLog(ex, ClassName & " - SetMailProperty")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the document ID, then looks the document up through the service and stores its
    ''' DocNumber through SetMailProperty if the ID changed or no number is stored yet. That second
    ''' call uses the name BelrozoDocNumber, so it takes the plain branch there and does not recurse
    ''' further.
    ''' </summary>
    Private Sub SetMailPropertyDocID(ByVal mailItem As OL.MailItem, ByVal prop As MailProperty)
        If mailItem Is Nothing OrElse prop Is Nothing Then
            Return
        End If

        Dim newId As String = CType(prop.Value, String)

        Try
            ' If already set, check if docNumber is set. Sometimes this is null.
            Dim oldId As String = EmailActions.GetUserProperty(mailItem, "BelrozoDocID")
            mailItem.UserProperties.Add(prop.Name, prop.Type).Value = prop.Value
            ' For example, an unchanged ID with a stored number skips the lookup, while an
            ' unchanged ID whose stored number is empty still fetches it.
            If oldId <> newId OrElse
                   String.IsNullOrEmpty(EmailActions.GetUserProperty(mailItem, "BelrozoDocNumber")) Then
                ' Get DocNumber with an API call and save as mail property
                If GetContext.Login(Nothing, True) Then
                    Dim docNumber As String = ""
                    Dim ds As DataSet = Services.ListDocs(newId, False, False, False, False, False, False, False, True)
                    If BelroZoFunctions.DsValid(ds) Then
                        ' Only the first row of the first table is read.
                        docNumber = ds.Tables(0).Rows(0)("DocNumber").ToString()
                    End If

                    ' An empty or DBNull number from the service is not stored, so the next call
                    ' with the same ID tries the lookup again.
                    If Not String.IsNullOrEmpty(docNumber) Then
                        SetMailProperty(mailItem, New MailProperty() With {.Name = "BelrozoDocNumber", .Type = Microsoft.Office.Interop.Outlook.OlUserPropertyType.olText, .Value = docNumber})
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex, ClassName & " - SetMailPropertyDocID")
        End Try
    End Sub

    ''' <summary>
    ''' All variables are loaded once and cached. A failed or empty load returns Nothing and is
    ''' tried again on the next call. A duplicate name or a non-numeric "integer" value throws
    ''' inside the loop, which leaves the later rows unloaded. Collection keys compare
    ''' case-insensitively.
    ''' </summary>
    Public Function Application(ByVal Key As String) As Object
        Try
            ' The load runs only while the cache is Nothing; after a successful load, later calls
            ' go straight to the lookup below.
            If ColApplicationVars Is Nothing Then
                ColApplicationVars = New Collection
                Dim ds As DataSet = Services.ListAppVars()
                If BelroZoFunctions.DsValid(ds) Then
                    For Each row As DataRow In ds.Tables(0).Rows
                        ' The declared type picks the conversion, and matching ignores case, so
                        ' Integer and INTEGER both convert. Any type other than integer or string
                        ' stores the raw column value.
                        Select Case row("Type").ToString.ToLower
                            Case "integer"
                                ColApplicationVars.Add(CInt(row("Value")), CStr(row("Name")))
                            Case "string"
                                ColApplicationVars.Add(CStr(row("Value")), CStr(row("Name")))
                            Case Else
                                ColApplicationVars.Add(row("Value"), CStr(row("Name")))
                        End Select

                    Next
                End If
            End If
        Catch ex As System.Web.Services.Protocols.SoapException
            ' A SOAP fault and any other error are logged the same way and fall through to the
            ' checks below.
            ErrorLog(ex, "BelrozoFunctions - Application")
        Catch ex As Exception
            ErrorLog(ex, "BelrozoFunctions - Application")
        End Try

        ' The collection is created before the service call, so it is not Nothing here even when
        ' the load threw.
        If ColApplicationVars.Count = 0 Then
            ColApplicationVars = Nothing
            Return Nothing
        Else
            ' A key that was not loaded returns Nothing, the same as a failed load, so callers
            ' cannot tell the two apart.
            If Not ColApplicationVars.Contains(Key) Then
                Return Nothing
            Else
                Return ColApplicationVars(Key)
            End If
        End If
    End Function

    ''' <summary>
    ''' Appends the document number, plus the process number when there is one, to the subject of
    ''' the item in memory; Save is not called. It returns -1 only when the first row has an empty
    ''' DocNumber. It returns 1 otherwise, including when login fails or no row is found, and in
    ''' those cases the subject is unchanged.
    ''' </summary>
    Public Function ChangeSubject(ByRef MailItem As OL.MailItem,
                                  ByVal DocID As String) As Integer

        Dim strDocNumber As String = String.Empty
        Dim ds As DataSet = Nothing
        If GetContext.Login(Nothing, True) Then
            ds = Services.ListDocs(DocID, False, False, False, False, False, False, False, True)
            If BelroZoFunctions.DsValid(ds) Then
                strDocNumber = ds.Tables(0).Rows(0)("DocNumber").ToString()
                If String.IsNullOrEmpty(strDocNumber) Then
                    Return -1
                End If
                MailItem.Subject &= " - " & strDocNumber
                ' The #PROC: check keeps a second call from adding the process tag twice, but the
                ' document number is appended again on each call. Example: subject Offer, number
                ' 42, process 7 gives "Offer - 42 #PROC:7#".
                If Not MailItem.Subject.Contains("#PROC:") AndAlso Not ds.Tables(0).Rows(0)("ProcNumber") Is DBNull.Value Then
                    MailItem.Subject += (" #PROC:" & ds.Tables(0).Rows(0)("ProcNumber") & "#")
                End If
            End If
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Writes to one file per day, "Errorlog" plus the yyyy-MM-dd date, under
    ''' Documents\BelroZoOfficePluginLogs. Nothing is written when both the message and the info
    ''' are empty. Every failure is swallowed.
    ''' </summary>
    Public Sub ErrorLog(Optional ByVal exception As Object = Nothing, _
                        Optional ByVal errorInfo As String = "")
        Dim sw As StreamWriter = Nothing
        Dim MyDocPath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Dim Filename As String = "Errorlog" & System.DateTime.Now.ToString("yyyy-MM-dd") & ".txt"
        Dim timestamp As String
        Dim Message As String = ""
        ' The exception is taken as Object, so Message and StackTrace are read by late binding at
        ' run time.
        If Not exception Is Nothing Then
            Message = exception.Message
        End If

        Try
            ' Both texts are tested here before they get their prefixes below.
            If Not Message = "" OrElse Not errorInfo = "" Then
                MyDocPath += "\BelroZoOfficePluginLogs"
                'create directory if it doesnt exist
                If Not (Directory.Exists(MyDocPath)) Then
                    Directory.CreateDirectory(MyDocPath)
                End If
                Filename = MyDocPath + "\" + Filename
                'create file if they dont exist else append to it
                If IO.File.Exists(Filename) = True Then
                    sw = New StreamWriter(Filename, True)
                Else
                    sw = IO.File.CreateText(Filename)
                End If

                'log the error message
                timestamp = System.DateTime.Now.ToShortTimeString()


                If Not errorInfo = "" Then
                    errorInfo = "Info: " & errorInfo & vbCrLf
                End If

                If Not Message = "" Then
                    Message = "Message: " & Message & vbCrLf & "StackTrace: " & exception.StackTrace
                End If
                ' An entry is the short time, the info line, a blank line, then the message with
                ' its stack trace, followed by a separator line.
                sw.WriteLine(String.Format("{0} - {1}", timestamp, errorInfo + vbCrLf + Message))
                sw.WriteLine("_________________________________________________________________")

            End If
        Catch
        Finally
            ' Finally closes the writer even when a write fails, which releases the file for the
            ' next call.
            If Not sw Is Nothing Then
                sw.Close()
                sw.Dispose()
                sw = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Requires at least one row in the first table.
    ''' </summary>
    Public Function DsValid(ByVal ds As DataSet) As Boolean
        Return DsValid(ds, True)
    End Function

    ''' <summary>
    ''' Only the first table is examined, so a dataset whose first table is empty is invalid under
    ''' NeedsRows even if a later table has rows. With NeedsRows False, any dataset holding a table
    ''' passes, even an empty one.
    ''' </summary>
    Public Function DsValid(ByVal ds As DataSet, ByVal NeedsRows As Boolean) As Boolean
        If ds IsNot Nothing Then
            If ds.Tables.Count > 0 Then
                If NeedsRows Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function DtValid(ByVal dt As DataTable) As Boolean
        Return DtValid(dt, True)
    End Function

    ''' <summary>
    ''' Same checks as DsValid, applied to a single table: not Nothing and, under NeedsRows, at
    ''' least one row.
    ''' </summary>
    Public Function DtValid(ByVal dt As DataTable, ByVal NeedsRows As Boolean) As Boolean
        If dt IsNot Nothing Then
            If NeedsRows Then
                If dt.Rows.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

End Module
