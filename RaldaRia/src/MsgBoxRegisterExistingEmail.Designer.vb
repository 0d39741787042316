<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MsgBoxRegisterExistingEmail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MsgBoxRegisterExistingEmail))
        Me.BtYes = New System.Windows.Forms.Button()
        Me.BtNo = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'BtYes
        '
        Me.BtYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtYes.Location = New System.Drawing.Point(364, 112)
        Me.BtYes.Name = "BtYes"
        Me.BtYes.Size = New System.Drawing.Size(81, 31)
        Me.BtYes.TabIndex = 13
        Me.BtYes.Text = "Sim"
        Me.BtYes.UseVisualStyleBackColor = True
        '
        'BtNo
        '
        Me.BtNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtNo.Location = New System.Drawing.Point(452, 112)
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
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Multiline = True
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(521, 94)
        Me.lblMessage.TabIndex = 15
        '
        'MsgBoxRegisterExistingEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(542, 153)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.BtNo)
        Me.Controls.Add(Me.BtYes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(560, 200)
        Me.MinimizeBox = False
        Me.Name = "MsgBoxRegisterExistingEmail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registo de email"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtYes As System.Windows.Forms.Button
    Friend WithEvents BtNo As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.TextBox
End Class
