<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FolderConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FolderConfig))
        Me.WebViewer = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.WebBrowser = New System.Windows.Forms.WebBrowser()
        CType(Me.WebViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebViewer
        '
        Me.WebViewer.AllowExternalDrop = True
        Me.WebViewer.CreationProperties = Nothing
        Me.WebViewer.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebViewer.Location = New System.Drawing.Point(1, 1)
        Me.WebViewer.Name = "WebViewer"
        Me.WebViewer.Size = New System.Drawing.Size(1098, 847)
        Me.WebViewer.TabIndex = 0
        Me.WebViewer.ZoomFactor = 1.0R
        '
        'WebBrowser
        '
        Me.WebBrowser.Location = New System.Drawing.Point(1, 1)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(1098, 847)
        Me.WebBrowser.TabIndex = 1
        '
        'FolderConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1101, 848)
        Me.Controls.Add(Me.WebBrowser)
        Me.Controls.Add(Me.WebViewer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FolderConfig"
        Me.Text = "Belrozo"
        CType(Me.WebViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WebViewer As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
End Class
