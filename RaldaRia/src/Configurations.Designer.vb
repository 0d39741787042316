<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Configurations
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Configurations))
        Me.lblUrl = New System.Windows.Forms.Label()
        Me.lblCab = New System.Windows.Forms.Label()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.btSave = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtDomain = New System.Windows.Forms.TextBox()
        Me.lblDomain = New System.Windows.Forms.Label()
        Me.BtRefreshFoldersConnection = New System.Windows.Forms.Button()
        Me.ToolTipBtRefeesh = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblUrl
        '
        Me.lblUrl.AutoSize = True
        Me.lblUrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUrl.ForeColor = System.Drawing.Color.Black
        Me.lblUrl.Location = New System.Drawing.Point(14, 103)
        Me.lblUrl.Name = "lblUrl"
        Me.lblUrl.Size = New System.Drawing.Size(72, 18)
        Me.lblUrl.TabIndex = 0
        Me.lblUrl.Text = "Endereço"
        '
        'lblCab
        '
        Me.lblCab.AutoSize = True
        Me.lblCab.BackColor = System.Drawing.Color.Transparent
        Me.lblCab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCab.ForeColor = System.Drawing.Color.Black
        Me.lblCab.Location = New System.Drawing.Point(12, 9)
        Me.lblCab.Name = "lblCab"
        Me.lblCab.Size = New System.Drawing.Size(235, 20)
        Me.lblCab.TabIndex = 1
        Me.lblCab.Text = "Dados de acesso - Belrozo"
        '
        'txtUrl
        '
        Me.txtUrl.Location = New System.Drawing.Point(148, 99)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(290, 22)
        Me.txtUrl.TabIndex = 2
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(148, 155)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(290, 22)
        Me.txtUserName.TabIndex = 4
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(148, 183)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(290, 22)
        Me.txtPassword.TabIndex = 6
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.Color.Black
        Me.lblPassword.Location = New System.Drawing.Point(14, 187)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(103, 18)
        Me.lblPassword.TabIndex = 5
        Me.lblPassword.Text = "Palavra Passe"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Black
        Me.lblUserName.Location = New System.Drawing.Point(14, 159)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(70, 18)
        Me.lblUserName.TabIndex = 3
        Me.lblUserName.Text = "Utilizador"
        '
        'btSave
        '
        Me.btSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSave.Location = New System.Drawing.Point(232, 224)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(100, 37)
        Me.btSave.TabIndex = 7
        Me.btSave.Text = "Gravar"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btClose.Location = New System.Drawing.Point(338, 224)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(100, 37)
        Me.btClose.TabIndex = 8
        Me.btClose.Text = "Fechar"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Black
        Me.lblMessage.Location = New System.Drawing.Point(14, 49)
        Me.lblMessage.MaximumSize = New System.Drawing.Size(400, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(92, 17)
        Me.lblMessage.TabIndex = 10
        Me.lblMessage.Text = "info message"
        '
        'txtDomain
        '
        Me.txtDomain.Location = New System.Drawing.Point(148, 127)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.Size = New System.Drawing.Size(290, 22)
        Me.txtDomain.TabIndex = 12
        '
        'lblDomain
        '
        Me.lblDomain.AutoSize = True
        Me.lblDomain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDomain.ForeColor = System.Drawing.Color.Black
        Me.lblDomain.Location = New System.Drawing.Point(14, 131)
        Me.lblDomain.Name = "lblDomain"
        Me.lblDomain.Size = New System.Drawing.Size(64, 18)
        Me.lblDomain.TabIndex = 11
        Me.lblDomain.Text = "Domínio"
        '
        'BtRefreshFoldersConnection
        '
        Me.BtRefreshFoldersConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRefreshFoldersConnection.Location = New System.Drawing.Point(17, 224)
        Me.BtRefreshFoldersConnection.Name = "BtRefresh"
        Me.BtRefreshFoldersConnection.Size = New System.Drawing.Size(100, 37)
        Me.BtRefreshFoldersConnection.TabIndex = 13
        Me.BtRefreshFoldersConnection.Text = "Actualizar"
        Me.BtRefreshFoldersConnection.UseVisualStyleBackColor = True
        Me.BtRefreshFoldersConnection.Visible = False
        '
        'Configurations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(459, 273)
        Me.Controls.Add(Me.BtRefreshFoldersConnection)
        Me.Controls.Add(Me.txtDomain)
        Me.Controls.Add(Me.lblDomain)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.txtUrl)
        Me.Controls.Add(Me.lblCab)
        Me.Controls.Add(Me.lblUrl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Configurations"
        Me.Text = "Configurações"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblUrl As Label
    Friend WithEvents lblCab As Label
    Friend WithEvents txtUrl As TextBox
    Friend WithEvents txtUserName As TextBox
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents lblPassword As Label
    Friend WithEvents lblUserName As Label
    Friend WithEvents btSave As Button
    Friend WithEvents btClose As Button
    Friend WithEvents lblMessage As Label
    Friend WithEvents txtDomain As TextBox
    Friend WithEvents lblDomain As Label
    Friend WithEvents BtRefreshFoldersConnection As Button
    Friend WithEvents ToolTipBtRefeesh As ToolTip
End Class
