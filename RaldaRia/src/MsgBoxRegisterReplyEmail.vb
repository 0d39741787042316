''' <summary>
''' Prompt shown when an email is being registered: the caller fills DocumentNumber and
''' DocumentSubject, plus ReplyDocumentNumber and ReplyDocumentMainFileName for a reply, then shows
''' the form. On Shown it resizes and builds its message, using a short layout when
''' ReplyDocumentNumber is null or empty and a taller one with the new-record button otherwise. Each
''' button saves the checkbox state in SaveResult and its choice in Result, then closes, so the
''' caller reads both afterwards.
''' </summary>
Public Class MsgBoxRegisterReplyEmail
    Private SucessLoggedIn As Boolean
    Public DocumentNumber As String
    Public DocumentSubject As String
    Public ReplyDocumentNumber As String
    Public ReplyDocumentMainFileName As String
    Public Result As MsxBoxReplyResult
    Public SaveResult As Boolean

    Public Enum MsxBoxReplyResult
        No = 0
        Yes = 1
        NewRegister = 2
    End Enum

    Public Sub New()
        InitializeComponent()
        ' Login runs before the texts load; if it fails the form is only hidden, and the
        ' constructor still finishes.
        SucessLoggedIn = GetContext().Login(Nothing, True)
        If Not SucessLoggedIn Then
            Me.Visible = False
        End If
        LoadResources()
    End Sub

    Public Sub LoadResources()
        BtYes.Text = GetResource("Yes")
        BtNo.Text = GetResource("No")
        BtNewDoc.Text = GetResource("NewRecord")
        ChkNotAskAgain.Text = GetResource("Label_Save_Answer")
    End Sub 'Subroutine Load Resources

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ResizeForm()
        ' This uses the same null-or-empty test as ResizeForm, so the message always matches the
        ' layout size.
        If String.IsNullOrEmpty(ReplyDocumentNumber) Then
            lblMessage.Text = String.Format(GetResource("Msg_New_Record_Email") & vbCrLf & "{0}" & vbCrLf & "{1}: {2}", DocumentNumber, GetResource("Label_Subject"), DocumentSubject)
        Else
            BtNewDoc.Visible = True
            ' Arguments in order: the document number on its own line, the subject label, the
            ' subject, the reply number on its own line, and the main file name.
            lblMessage.Text = String.Format(GetResource("Msg_Info_CheckIn_Email_Outgoing"), vbCrLf & DocumentNumber & vbCrLf, GetResource("Label_Subject"), DocumentSubject & vbCrLf, vbCrLf & ReplyDocumentNumber & vbCrLf, ReplyDocumentMainFileName)
        End If
    End Sub

    Private Sub BtYes_Click(sender As Object, e As EventArgs) Handles BtYes.Click
        ' If the form closes without a button, Result keeps its default of No (0).
        SaveResult = ChkNotAskAgain.Checked
        Result = MsxBoxReplyResult.Yes
        Me.Close()
    End Sub

    Private Sub BtNo_Click(sender As Object, e As EventArgs) Handles BtNo.Click
        SaveResult = ChkNotAskAgain.Checked
        Result = MsxBoxReplyResult.No
        Me.Close()
    End Sub

    Private Sub BtNewDoc_Click(sender As Object, e As EventArgs) Handles BtNewDoc.Click
        SaveResult = ChkNotAskAgain.Checked
        Result = MsxBoxReplyResult.NewRegister
        Me.Close()
    End Sub

    Private Sub ResizeForm()
        Me.SuspendLayout()
        ' With no reply number the form is 190 high, the buttons sit at 104 and the checkbox at
        ' 108; otherwise it is 290 high, the buttons sit at 200, the checkbox at 170 and the label
        ' is 145 high.
        If String.IsNullOrEmpty(ReplyDocumentNumber) Then
            Me.Size = New System.Drawing.Size(Me.Size.Width, 190)
            ChkNotAskAgain.Location = New System.Drawing.Point(ChkNotAskAgain.Location.X, 108)
            BtYes.Location = New System.Drawing.Point(BtYes.Location.X, 104)
            BtNo.Location = New System.Drawing.Point(BtNo.Location.X, 104)
            lblMessage.Size = New System.Drawing.Size(lblMessage.Size.Width, 85)
        Else
            Me.Size = New System.Drawing.Size(Me.Size.Width, 290)
            ChkNotAskAgain.Location = New System.Drawing.Point(ChkNotAskAgain.Location.X, 170)
            BtYes.Location = New System.Drawing.Point(BtYes.Location.X, 200)
            BtNo.Location = New System.Drawing.Point(BtNo.Location.X, 200)
            lblMessage.Size = New System.Drawing.Size(lblMessage.Size.Width, 145)
        End If
        ' ResumeLayout(False) skips layout, so PerformLayout runs one pass after all the changes.
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
