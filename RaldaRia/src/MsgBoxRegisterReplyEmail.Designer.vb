<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MsgBoxRegisterReplyEmail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MsgBoxRegisterReplyEmail))
        Me.ChkNotAskAgain = New System.Windows.Forms.CheckBox()
        Me.BtYes = New System.Windows.Forms.Button()
        Me.BtNo = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.TextBox()
        Me.BtNewDoc = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ChkNotAskAgain
        '
        Me.ChkNotAskAgain.AutoSize = True
        Me.ChkNotAskAgain.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNotAskAgain.Location = New System.Drawing.Point(9, 170)
        Me.ChkNotAskAgain.Name = "ChkNotAskAgain"
        Me.ChkNotAskAgain.Size = New System.Drawing.Size(343, 24)
        Me.ChkNotAskAgain.TabIndex = 12
        Me.ChkNotAskAgain.Text = "Não perguntar novamente para este email"
        Me.ChkNotAskAgain.UseVisualStyleBackColor = True
        '
        'BtYes
        '
        Me.BtYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtYes.Location = New System.Drawing.Point(361, 200)
        Me.BtYes.Name = "BtYes"
        Me.BtYes.Size = New System.Drawing.Size(81, 31)
        Me.BtYes.TabIndex = 13
        Me.BtYes.Text = "Sim"
        Me.BtYes.UseVisualStyleBackColor = True
        '
        'BtNo
        '
        Me.BtNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtNo.Location = New System.Drawing.Point(449, 200)
        Me.BtNo.Name = "BtNo"
        Me.BtNo.Size = New System.Drawing.Size(81, 31)
        Me.BtNo.TabIndex = 14
        Me.BtNo.Text = "Não"
        Me.BtNo.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(9, 12)
        Me.lblMessage.Multiline = True
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(521, 85)
        Me.lblMessage.TabIndex = 16
        '
        'BtNewDoc
        '
        Me.BtNewDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtNewDoc.Location = New System.Drawing.Point(9, 200)
        Me.BtNewDoc.Name = "BtNewDoc"
        Me.BtNewDoc.Size = New System.Drawing.Size(112, 31)
        Me.BtNewDoc.TabIndex = 17
        Me.BtNewDoc.Text = "Novo registo"
        Me.BtNewDoc.UseVisualStyleBackColor = True
        Me.BtNewDoc.Visible = False
        '
        'MsgBoxRegisterReplyEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(542, 243)
        Me.Controls.Add(Me.BtNewDoc)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.BtNo)
        Me.Controls.Add(Me.BtYes)
        Me.Controls.Add(Me.ChkNotAskAgain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(560, 290)
        Me.MinimizeBox = False
        Me.Name = "MsgBoxRegisterReplyEmail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registo de email"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkNotAskAgain As System.Windows.Forms.CheckBox
    Friend WithEvents BtYes As System.Windows.Forms.Button
    Friend WithEvents BtNo As System.Windows.Forms.Button
    Friend WithEvents lblMessage As TextBox
    Friend WithEvents BtNewDoc As Button
End Class
