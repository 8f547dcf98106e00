<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
    Me.lbFileCopies = New System.Windows.Forms.ListBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnRegisterCopies = New System.Windows.Forms.Button()
    Me.btnRemoveCopies = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'lbFileCopies
    '
    Me.lbFileCopies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbFileCopies.FormattingEnabled = True
    Me.lbFileCopies.Location = New System.Drawing.Point(12, 25)
    Me.lbFileCopies.Name = "lbFileCopies"
    Me.lbFileCopies.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.lbFileCopies.Size = New System.Drawing.Size(623, 277)
    Me.lbFileCopies.TabIndex = 1
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(282, 13)
    Me.Label1.TabIndex = 2
    Me.Label1.Text = "These are the found copies of the selected live document:"
    '
    'btnRegisterCopies
    '
    Me.btnRegisterCopies.Anchor = System.Windows.Forms.AnchorStyles.Bottom
    Me.btnRegisterCopies.Location = New System.Drawing.Point(20, 308)
    Me.btnRegisterCopies.Name = "btnRegisterCopies"
    Me.btnRegisterCopies.Size = New System.Drawing.Size(67, 23)
    Me.btnRegisterCopies.TabIndex = 3
    Me.btnRegisterCopies.Text = "&Register ..."
    Me.btnRegisterCopies.UseVisualStyleBackColor = True
    '
    'btnRemoveCopies
    '
    Me.btnRemoveCopies.Anchor = System.Windows.Forms.AnchorStyles.Bottom
    Me.btnRemoveCopies.Location = New System.Drawing.Point(93, 308)
    Me.btnRemoveCopies.Name = "btnRemoveCopies"
    Me.btnRemoveCopies.Size = New System.Drawing.Size(67, 23)
    Me.btnRemoveCopies.TabIndex = 4
    Me.btnRemoveCopies.Text = "Re&move ..."
    Me.btnRemoveCopies.UseVisualStyleBackColor = True
    '
    'FormMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(647, 343)
    Me.Controls.Add(Me.btnRemoveCopies)
    Me.Controls.Add(Me.btnRegisterCopies)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.lbFileCopies)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "FormMain"
    Me.ShowInTaskbar = False
    Me.Text = "Live!Doc Shell Extension"
    Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lbFileCopies As System.Windows.Forms.ListBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btnRegisterCopies As System.Windows.Forms.Button
  Friend WithEvents btnRemoveCopies As System.Windows.Forms.Button
End Class
