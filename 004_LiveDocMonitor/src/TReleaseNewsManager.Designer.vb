<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TReleaseNewsManager
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents wbReleaseNews As System.Windows.Forms.WebBrowser
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TReleaseNewsManager))
		Me.wbReleaseNews = New System.Windows.Forms.WebBrowser
		Me.SuspendLayout()
		Me.wbReleaseNews.AllowWebBrowserDrop = False
		Me.wbReleaseNews.Dock = System.Windows.Forms.DockStyle.Fill
		Me.wbReleaseNews.Location = New System.Drawing.Point(0, 0)
		Me.wbReleaseNews.MinimumSize = New System.Drawing.Size(20, 20)
		Me.wbReleaseNews.Name = "wbReleaseNews"
		Me.wbReleaseNews.Size = New System.Drawing.Size(926, 520)
		Me.wbReleaseNews.TabIndex = 0
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(926, 520)
		Me.Controls.Add(Me.wbReleaseNews)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MinimizeBox = False
		Me.Name = "TReleaseNewsManager"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "ReleaseNewsManager"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
