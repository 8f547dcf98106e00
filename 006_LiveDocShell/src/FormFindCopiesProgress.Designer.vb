<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFindCopiesProgress
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFindCopiesProgress))
    Me.lbTitle = New System.Windows.Forms.Label()
    Me.lbFileInFolder = New System.Windows.Forms.Label()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.pbProgress = New System.Windows.Forms.ProgressBar()
    Me.SuspendLayout()
    '
    'lbTitle
    '
    Me.lbTitle.AutoSize = True
    Me.lbTitle.Location = New System.Drawing.Point(12, 9)
    Me.lbTitle.Name = "lbTitle"
    Me.lbTitle.Size = New System.Drawing.Size(79, 13)
    Me.lbTitle.TabIndex = 0
    Me.lbTitle.Text = "Comparing file :"
    '
    'lbFileInFolder
    '
    Me.lbFileInFolder.Location = New System.Drawing.Point(12, 32)
    Me.lbFileInFolder.Name = "lbFileInFolder"
    Me.lbFileInFolder.Size = New System.Drawing.Size(268, 17)
    Me.lbFileInFolder.TabIndex = 1
    Me.lbFileInFolder.Text = "<File name>"
    '
    'btnCancel
    '
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(109, 83)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(75, 23)
    Me.btnCancel.TabIndex = 2
    Me.btnCancel.Text = "&Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'pbProgress
    '
    Me.pbProgress.Location = New System.Drawing.Point(15, 52)
    Me.pbProgress.Name = "pbProgress"
    Me.pbProgress.Size = New System.Drawing.Size(265, 23)
    Me.pbProgress.TabIndex = 3
    '
    'FormFindCopiesProgress
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(292, 118)
    Me.ControlBox = False
    Me.Controls.Add(Me.pbProgress)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.lbFileInFolder)
    Me.Controls.Add(Me.lbTitle)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "FormFindCopiesProgress"
    Me.Text = "Searching for copies ..."
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lbTitle As System.Windows.Forms.Label
  Friend WithEvents lbFileInFolder As System.Windows.Forms.Label
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents pbProgress As System.Windows.Forms.ProgressBar
End Class
