<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRevisionOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRevisionOptions))
        Me.cbLimitMaxRevisionsCount = New System.Windows.Forms.CheckBox
        Me.nudMaxRevisionsCount = New System.Windows.Forms.NumericUpDown
        Me.cbLimitMaxRevisionsFolderSize = New System.Windows.Forms.CheckBox
        Me.nudMaxRevisionsFolderSize = New System.Windows.Forms.NumericUpDown
        Me.cbRevisionsFolderSizeUnits = New System.Windows.Forms.ComboBox
        Me.cbDailyCleaningEnabled = New System.Windows.Forms.CheckBox
        Me.nudDailyMaxRevisions = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOpenRevisionsFolder = New System.Windows.Forms.Button
        CType(Me.nudMaxRevisionsCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMaxRevisionsFolderSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDailyMaxRevisions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbLimitMaxRevisionsCount
        '
        Me.cbLimitMaxRevisionsCount.AutoSize = True
        Me.cbLimitMaxRevisionsCount.Location = New System.Drawing.Point(12, 12)
        Me.cbLimitMaxRevisionsCount.Name = "cbLimitMaxRevisionsCount"
        Me.cbLimitMaxRevisionsCount.Size = New System.Drawing.Size(174, 17)
        Me.cbLimitMaxRevisionsCount.TabIndex = 0
        Me.cbLimitMaxRevisionsCount.Text = "Limit the number of revisions to "
        Me.cbLimitMaxRevisionsCount.UseVisualStyleBackColor = True
        '
        'nudMaxRevisionsCount
        '
        Me.nudMaxRevisionsCount.Location = New System.Drawing.Point(182, 11)
        Me.nudMaxRevisionsCount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudMaxRevisionsCount.Name = "nudMaxRevisionsCount"
        Me.nudMaxRevisionsCount.Size = New System.Drawing.Size(44, 20)
        Me.nudMaxRevisionsCount.TabIndex = 2
        Me.nudMaxRevisionsCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cbLimitMaxRevisionsFolderSize
        '
        Me.cbLimitMaxRevisionsFolderSize.AutoSize = True
        Me.cbLimitMaxRevisionsFolderSize.Location = New System.Drawing.Point(12, 37)
        Me.cbLimitMaxRevisionsFolderSize.Name = "cbLimitMaxRevisionsFolderSize"
        Me.cbLimitMaxRevisionsFolderSize.Size = New System.Drawing.Size(224, 17)
        Me.cbLimitMaxRevisionsFolderSize.TabIndex = 3
        Me.cbLimitMaxRevisionsFolderSize.Text = "Limit the total size of the revisions folder to"
        Me.cbLimitMaxRevisionsFolderSize.UseVisualStyleBackColor = True
        '
        'nudMaxRevisionsFolderSize
        '
        Me.nudMaxRevisionsFolderSize.DecimalPlaces = 2
        Me.nudMaxRevisionsFolderSize.Location = New System.Drawing.Point(235, 36)
        Me.nudMaxRevisionsFolderSize.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudMaxRevisionsFolderSize.Name = "nudMaxRevisionsFolderSize"
        Me.nudMaxRevisionsFolderSize.Size = New System.Drawing.Size(61, 20)
        Me.nudMaxRevisionsFolderSize.TabIndex = 4
        Me.nudMaxRevisionsFolderSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cbRevisionsFolderSizeUnits
        '
        Me.cbRevisionsFolderSizeUnits.FormattingEnabled = True
        Me.cbRevisionsFolderSizeUnits.Items.AddRange(New Object() {"bytes", "Kbytes", "Mbytes", "Gbytes"})
        Me.cbRevisionsFolderSizeUnits.Location = New System.Drawing.Point(302, 35)
        Me.cbRevisionsFolderSizeUnits.Name = "cbRevisionsFolderSizeUnits"
        Me.cbRevisionsFolderSizeUnits.Size = New System.Drawing.Size(63, 21)
        Me.cbRevisionsFolderSizeUnits.TabIndex = 5
        Me.cbRevisionsFolderSizeUnits.Text = "Kbytes"
        '
        'cbDailyCleaningEnabled
        '
        Me.cbDailyCleaningEnabled.AutoSize = True
        Me.cbDailyCleaningEnabled.Location = New System.Drawing.Point(12, 62)
        Me.cbDailyCleaningEnabled.Name = "cbDailyCleaningEnabled"
        Me.cbDailyCleaningEnabled.Size = New System.Drawing.Size(125, 17)
        Me.cbDailyCleaningEnabled.TabIndex = 6
        Me.cbDailyCleaningEnabled.Text = "Only keep the lastest"
        Me.cbDailyCleaningEnabled.UseVisualStyleBackColor = True
        '
        'nudDailyMaxRevisions
        '
        Me.nudDailyMaxRevisions.Location = New System.Drawing.Point(136, 61)
        Me.nudDailyMaxRevisions.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudDailyMaxRevisions.Name = "nudDailyMaxRevisions"
        Me.nudDailyMaxRevisions.Size = New System.Drawing.Size(44, 20)
        Me.nudDailyMaxRevisions.TabIndex = 7
        Me.nudDailyMaxRevisions.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(186, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "revisions when Live!Doc Monitor closes"
        '
        'btnAccept
        '
        Me.btnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAccept.Location = New System.Drawing.Point(209, 96)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(75, 23)
        Me.btnAccept.TabIndex = 10
        Me.btnAccept.Text = "&Accept"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(290, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOpenRevisionsFolder
        '
        Me.btnOpenRevisionsFolder.Location = New System.Drawing.Point(12, 96)
        Me.btnOpenRevisionsFolder.Name = "btnOpenRevisionsFolder"
        Me.btnOpenRevisionsFolder.Size = New System.Drawing.Size(133, 23)
        Me.btnOpenRevisionsFolder.TabIndex = 11
        Me.btnOpenRevisionsFolder.Text = "&Open revisions folder ..."
        Me.btnOpenRevisionsFolder.UseVisualStyleBackColor = True
        '
        'FormRevisionOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 131)
        Me.Controls.Add(Me.btnOpenRevisionsFolder)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudDailyMaxRevisions)
        Me.Controls.Add(Me.cbDailyCleaningEnabled)
        Me.Controls.Add(Me.cbRevisionsFolderSizeUnits)
        Me.Controls.Add(Me.nudMaxRevisionsFolderSize)
        Me.Controls.Add(Me.cbLimitMaxRevisionsFolderSize)
        Me.Controls.Add(Me.nudMaxRevisionsCount)
        Me.Controls.Add(Me.cbLimitMaxRevisionsCount)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRevisionsOptions"
        Me.Text = "Revisions control options"
        CType(Me.nudMaxRevisionsCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxRevisionsFolderSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDailyMaxRevisions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbLimitMaxRevisionsCount As System.Windows.Forms.CheckBox
    Friend WithEvents nudMaxRevisionsCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbLimitMaxRevisionsFolderSize As System.Windows.Forms.CheckBox
    Friend WithEvents nudMaxRevisionsFolderSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbRevisionsFolderSizeUnits As System.Windows.Forms.ComboBox
    Friend WithEvents cbDailyCleaningEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents nudDailyMaxRevisions As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOpenRevisionsFolder As System.Windows.Forms.Button
End Class
