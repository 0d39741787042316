' What the tests share: RaldaRia's Services (a Friend module, reached by reflection), an Outlook
' stand-in mailbox with the add-in started in it, and a user who answers the dialogs.
Imports System.Reflection
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Module Harness

    ''' <summary>Calls RaldaRia's Services.name; arguments left out take their defaults.</summary>
    Public Function Svc(name As String, ParamArray args As Object()) As Object
        Dim m = GetType(RaldaRia.AddinModule).Assembly.GetType("RaldaRia.Services").GetMethod(name, BindingFlags.Public Or BindingFlags.Static)
        Return m.Invoke(Nothing, m.GetParameters().Select(Function(p, i) If(i < args.Length, args(i), p.DefaultValue)).ToArray())
    End Function

    Public Function ListDocs(docID As String) As DataSet
        Return Svc("ListDocs", docID)
    End Function

    ''' <summary>The document's files (ListDocs table 1).</summary>
    Public Function Files(docID As String) As List(Of DataRow)
        Return ListDocs(docID).Tables(1).Rows.Cast(Of DataRow)().ToList()
    End Function

    ''' <summary>An empty mailbox of ana, whose Inbox the explorer shows.</summary>
    Public Function NewMailbox() As Outlook.Application
        Return New Outlook.Application("Ana Silva", "ana@belrozo.example")
    End Function

    ''' <summary>A new mail to a client, with user properties given as name, value pairs.</summary>
    Public Function NewMail(app As Outlook.Application, subject As String, ParamArray props As String()) As Outlook.MailItem
        Dim mail As Outlook.MailItem = app.CreateItem(Outlook.OlItemType.olMailItem)
        mail.Subject = subject
        mail.To = "Maria Santos <maria.santos@cliente.example>"
        mail.SenderName = "Maria Santos"
        mail.SenderEmailAddress = "maria.santos@cliente.example"
        For i = 0 To props.Length - 2 Step 2
            mail.UserProperties.Add(props(i), Outlook.OlUserPropertyType.olText).Value = props(i + 1)
        Next
        Return mail
    End Function

    ''' <summary>A mail that arrives in the folder (the Inbox unless given).</summary>
    Public Function ReceivedMail(app As Outlook.Application, subject As String, ParamArray props As String()) As Outlook.MailItem
        Dim mail = NewMail(app, subject, props)
        app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items.Add(mail)
        Return mail
    End Function

    ''' <summary>The add-in loaded into the Outlook (or Word, Excel, PowerPoint) stand-in, as Office loads it; no dialog on the way.</summary>
    Public Function StartAddin(app As Object) As RaldaRia.AddinModule
        Dim addin As New RaldaRia.AddinModule With {.HostApplication = app}
        Assert.IsEmpty(Answer(AddressOf addin.RaiseStartupComplete), "dialogs at startup")
        Return addin
    End Function

    Public Sub StopAddin(addin As RaldaRia.AddinModule)
        If addin Is Nothing Then Return
        Assert.IsEmpty(Answer(AddressOf addin.RaiseBeginShutdown), "dialogs at shutdown")
        addin.HostApplication = Nothing
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Runs the action as a user at the screen: each modal dialog it opens is answered with the next
    ''' button named ("Cancel" once they run out; a check box named is ticked first and the next
    ''' name answers) and its message recorded, in order.
    ''' </summary>
    Public Function Answer(action As Action, ParamArray buttons As String()) As List(Of String)
        Dim texts As New List(Of String)
        Dim answers As New Queue(Of String)(buttons)
        Dim seen As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not seen.Contains(x)).ToList()
                    seen.Add(f)
                    ' Mono's MessageBoxForm keeps its message in a private field.
                    Dim message = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    texts.Add(If(message Is Nothing, f.Text, CStr(message.GetValue(f))))
                    Dim name = If(answers.Count > 0, answers.Dequeue(), "Cancel")
                    Dim box = AllControls(f).OfType(Of CheckBox)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = name)
                    If box IsNot Nothing Then box.Checked = True : name = If(answers.Count > 0, answers.Dequeue(), "Cancel")
                    Dim button = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = name)
                    If button Is Nothing Then f.DialogResult = DialogResult.Cancel Else button.PerformClick()
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>A designer field of the add-in module (a WithEvents field, kept as _name).</summary>
    Public Function Part(Of T)(addin As RaldaRia.AddinModule, name As String) As T
        Return GetType(RaldaRia.AddinModule).GetField("_" & name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(addin)
    End Function

    Public Function Ctl(form As Control, name As String) As Control
        Return AllControls(form).Single(Function(c) c.Name = name)
    End Function

    Public Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Lets the forms' timers and events run until the condition holds; False after the time-out. A
    ''' dialog on the way is cancelled and fails the test.
    ''' </summary>
    Public Function Pump(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim until = Date.Now.AddSeconds(seconds)
        Dim held As Boolean
        Assert.IsEmpty(Answer(Sub()
                                  Do Until condition() OrElse Date.Now > until
                                      Application.DoEvents()
                                      Threading.Thread.Sleep(20)
                                  Loop
                                  held = condition()
                              End Sub), "dialogs while waiting")
        Return held
    End Function

End Module
