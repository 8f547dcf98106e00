<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPendingFilesList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPendingFilesList))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbPendingFiles = New System.Windows.Forms.ListBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnIgnoreFolders = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This is the list of pending files :"
        '
        'lbPendingFiles
        '
        Me.lbPendingFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPendingFiles.FormattingEnabled = True
        Me.lbPendingFiles.Location = New System.Drawing.Point(15, 25)
        Me.lbPendingFiles.Name = "lbPendingFiles"
        Me.lbPendingFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbPendingFiles.Size = New System.Drawing.Size(525, 225)
        Me.lbPendingFiles.Sorted = True
        Me.lbPendingFiles.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(465, 264)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnIgnoreFolders
        '
        Me.btnIgnoreFolders.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIgnoreFolders.Location = New System.Drawing.Point(365, 264)
        Me.btnIgnoreFolders.Name = "btnIgnoreFolders"
        Me.btnIgnoreFolders.Size = New System.Drawing.Size(94, 23)
        Me.btnIgnoreFolders.TabIndex = 3
        Me.btnIgnoreFolders.Text = "&Ignore folders ..."
        Me.btnIgnoreFolders.UseVisualStyleBackColor = True
        Me.btnIgnoreFolders.Visible = True
        '
        'FormPendingFilesList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 299)
        Me.Controls.Add(Me.btnIgnoreFolders)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lbPendingFiles)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormPendingFilesList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pending files list"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbPendingFiles As System.Windows.Forms.ListBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnIgnoreFolders As System.Windows.Forms.Button
End Class
