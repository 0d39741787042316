''' <summary>
''' Yes/No dialog about checking in an incoming email. Callers set DocumentNumber and FileName
''' before showing it, because the message is built from them when the form is shown. Each button
''' sets DialogResult and closes.
''' </summary>
Public Class MsgBoxRegisterExistingEmail
    Dim SucessLoggedIn As Boolean
    Public DocumentNumber As String
    Public FileName As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        SucessLoggedIn = GetContext().Login(Nothing, True)
        ' Login failure only hides the form.
        If SucessLoggedIn = False Then
            Me.Visible = False
        End If
        LoadResources()
    End Sub

    Sub LoadResources()
        BtYes.Text = GetResource("Yes")
        BtNo.Text = GetResource("No")
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        lblMessage.Text = String.Format(GetResource("Msg_Info_CheckIn_Email_Incoming"), vbCrLf & DocumentNumber & "." & vbCrLf, FileName)
    End Sub

    Private Sub BtYes_Click(sender As Object, e As EventArgs) Handles BtYes.Click
        DialogResult = DialogResult.Yes
        Close()
    End Sub

    Private Sub BtNo_Click(sender As Object, e As EventArgs) Handles BtNo.Click
        DialogResult = DialogResult.No
        Close()
    End Sub


End Class
