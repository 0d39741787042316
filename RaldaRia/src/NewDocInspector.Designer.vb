<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewDocInspector
    Inherits AddinExpress.OL.ADXOlForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents WebViewer As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewDocInspector))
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
        Me.WebViewer.Size = New System.Drawing.Size(300, 300)
        Me.WebViewer.TabIndex = 0
        Me.WebViewer.ZoomFactor = 1.0R
        '
        'WebBrowser
        '
        Me.WebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(300, 300)
        Me.WebBrowser.TabIndex = 1
        '
        'NewDocInspector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.ClientSize = New System.Drawing.Size(300, 300)
        Me.Controls.Add(Me.WebBrowser)
        Me.Controls.Add(Me.WebViewer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "NewDocInspector"
        Me.Text = "Belrozo"
        CType(Me.WebViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
