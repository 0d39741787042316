<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportTasks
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportTasks))
		Me.BtClose = New System.Windows.Forms.Button()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
		Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
		Me.SuspendLayout()
		'
		'BtClose
		'
		Me.BtClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold)
		Me.BtClose.ForeColor = System.Drawing.Color.Black
		Me.BtClose.Location = New System.Drawing.Point(16, 150)
		Me.BtClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.BtClose.Name = "BtClose"
		Me.BtClose.Size = New System.Drawing.Size(100, 40)
		Me.BtClose.TabIndex = 7
		Me.BtClose.Text = "Fechar"
		Me.BtClose.UseVisualStyleBackColor = True
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(13, 106)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(92, 17)
		Me.Label2.TabIndex = 6
		Me.Label2.Text = "info message"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(13, 18)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(92, 17)
		Me.Label1.TabIndex = 5
		Me.Label1.Text = "info message"
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(16, 48)
		Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(520, 28)
		Me.ProgressBar1.TabIndex = 4
		'
		'BackgroundWorker1
		'
		'
		'ImportTasks
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(552, 203)
		Me.Controls.Add(Me.BtClose)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Name = "ImportTasks"
		Me.Text = "Importar tarefas"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents BtClose As Button
	Friend WithEvents Label2 As Label
	Friend WithEvents Label1 As Label
	Friend WithEvents ProgressBar1 As ProgressBar
	Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
