<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewDocTemplate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewDocTemplate))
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
        Me.WebViewer.Location = New System.Drawing.Point(0, 0)
        Me.WebViewer.Name = "WebViewer"
        Me.WebViewer.Size = New System.Drawing.Size(1006, 853)
        Me.WebViewer.TabIndex = 2
        Me.WebViewer.ZoomFactor = 1R
        '
        'WebBrowser
        '
        Me.WebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(1006, 853)
        Me.WebBrowser.TabIndex = 3
        '
        'NewDocTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1006, 853)
        Me.Controls.Add(Me.WebBrowser)
        Me.Controls.Add(Me.WebViewer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NewDocTemplate"
        Me.Text = "Belrozo"
        CType(Me.WebViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebViewer As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
End Class
