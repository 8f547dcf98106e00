<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLostDocRecovery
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLostDocRecovery))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblMessage = New System.Windows.Forms.Label
        Me.btnAccept = New System.Windows.Forms.Button
        Me.gbUserActions = New System.Windows.Forms.GroupBox
        Me.rbOpenFolderItWasLocated = New System.Windows.Forms.RadioButton
        Me.rbFindLiveDocManually = New System.Windows.Forms.RadioButton
        Me.rbRemoveLiveDoc = New System.Windows.Forms.RadioButton
        Me.rbLiveDocIsLost = New System.Windows.Forms.RadioButton
        Me.rbRecoverFromLastRevision = New System.Windows.Forms.RadioButton
        Me.rbRecoverFromCopy = New System.Windows.Forms.RadioButton
        Me.gbUserActions.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(178, 209)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 9)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(238, 15)
        Me.lblMessage.TabIndex = 10
        Me.lblMessage.Text = "The selected Live!Doc is currently lost."
        '
        'btnAccept
        '
        Me.btnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAccept.Location = New System.Drawing.Point(97, 209)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(75, 23)
        Me.btnAccept.TabIndex = 8
        Me.btnAccept.Text = "&Accept"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'gbUserActions
        '
        Me.gbUserActions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbUserActions.Controls.Add(Me.rbOpenFolderItWasLocated)
        Me.gbUserActions.Controls.Add(Me.rbFindLiveDocManually)
        Me.gbUserActions.Controls.Add(Me.rbRemoveLiveDoc)
        Me.gbUserActions.Controls.Add(Me.rbLiveDocIsLost)
        Me.gbUserActions.Controls.Add(Me.rbRecoverFromLastRevision)
        Me.gbUserActions.Controls.Add(Me.rbRecoverFromCopy)
        Me.gbUserActions.Location = New System.Drawing.Point(12, 36)
        Me.gbUserActions.Name = "gbUserActions"
        Me.gbUserActions.Size = New System.Drawing.Size(238, 167)
        Me.gbUserActions.TabIndex = 7
        Me.gbUserActions.TabStop = False
        Me.gbUserActions.Text = "What do you want to do with it?"
        '
        'rbOpenFolderItWasLocated
        '
        Me.rbOpenFolderItWasLocated.AutoSize = True
        Me.rbOpenFolderItWasLocated.Location = New System.Drawing.Point(6, 65)
        Me.rbOpenFolderItWasLocated.Name = "rbOpenFolderItWasLocated"
        Me.rbOpenFolderItWasLocated.Size = New System.Drawing.Size(208, 17)
        Me.rbOpenFolderItWasLocated.TabIndex = 5
        Me.rbOpenFolderItWasLocated.TabStop = True
        Me.rbOpenFolderItWasLocated.Text = "Open the folder in which it was located"
        Me.rbOpenFolderItWasLocated.UseVisualStyleBackColor = True
        '
        'rbFindLiveDocManually
        '
        Me.rbFindLiveDocManually.AutoSize = True
        Me.rbFindLiveDocManually.Location = New System.Drawing.Point(6, 134)
        Me.rbFindLiveDocManually.Name = "rbFindLiveDocManually"
        Me.rbFindLiveDocManually.Size = New System.Drawing.Size(208, 17)
        Me.rbFindLiveDocManually.TabIndex = 4
        Me.rbFindLiveDocManually.TabStop = True
        Me.rbFindLiveDocManually.Text = "Let me find the live document manually"
        Me.rbFindLiveDocManually.UseVisualStyleBackColor = True
        '
        'rbRemoveLiveDoc
        '
        Me.rbRemoveLiveDoc.AutoSize = True
        Me.rbRemoveLiveDoc.Location = New System.Drawing.Point(6, 88)
        Me.rbRemoveLiveDoc.Name = "rbRemoveLiveDoc"
        Me.rbRemoveLiveDoc.Size = New System.Drawing.Size(196, 17)
        Me.rbRemoveLiveDoc.TabIndex = 2
        Me.rbRemoveLiveDoc.TabStop = True
        Me.rbRemoveLiveDoc.Text = "Remove the live document definitely"
        Me.rbRemoveLiveDoc.UseVisualStyleBackColor = True
        '
        'rbLiveDocIsLost
        '
        Me.rbLiveDocIsLost.AutoSize = True
        Me.rbLiveDocIsLost.Location = New System.Drawing.Point(6, 111)
        Me.rbLiveDocIsLost.Name = "rbLiveDocIsLost"
        Me.rbLiveDocIsLost.Size = New System.Drawing.Size(186, 17)
        Me.rbLiveDocIsLost.TabIndex = 3
        Me.rbLiveDocIsLost.TabStop = True
        Me.rbLiveDocIsLost.Text = "Consider the live document as lost"
        Me.rbLiveDocIsLost.UseVisualStyleBackColor = True
        '
        'rbRecoverFromLastRevision
        '
        Me.rbRecoverFromLastRevision.AutoSize = True
        Me.rbRecoverFromLastRevision.Location = New System.Drawing.Point(6, 19)
        Me.rbRecoverFromLastRevision.Name = "rbRecoverFromLastRevision"
        Me.rbRecoverFromLastRevision.Size = New System.Drawing.Size(168, 17)
        Me.rbRecoverFromLastRevision.TabIndex = 1
        Me.rbRecoverFromLastRevision.TabStop = True
        Me.rbRecoverFromLastRevision.Text = "Recover it from its last revision"
        Me.rbRecoverFromLastRevision.UseVisualStyleBackColor = True
        '
        'rbRecoverFromCopy
        '
        Me.rbRecoverFromCopy.AutoSize = True
        Me.rbRecoverFromCopy.Location = New System.Drawing.Point(6, 42)
        Me.rbRecoverFromCopy.Name = "rbRecoverFromCopy"
        Me.rbRecoverFromCopy.Size = New System.Drawing.Size(226, 17)
        Me.rbRecoverFromCopy.TabIndex = 0
        Me.rbRecoverFromCopy.TabStop = True
        Me.rbRecoverFromCopy.Text = "Recover it from one of its registered copies"
        Me.rbRecoverFromCopy.UseVisualStyleBackColor = True
        '
        'FormLostDocRecovery
        '
        Me.AcceptButton = Me.btnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(264, 241)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.gbUserActions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormLostDocRecovery"
        Me.Text = "Lost Live!Doc recovery"
        Me.gbUserActions.ResumeLayout(False)
        Me.gbUserActions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents gbUserActions As System.Windows.Forms.GroupBox
    Friend WithEvents rbFindLiveDocManually As System.Windows.Forms.RadioButton
    Friend WithEvents rbRemoveLiveDoc As System.Windows.Forms.RadioButton
    Friend WithEvents rbLiveDocIsLost As System.Windows.Forms.RadioButton
    Friend WithEvents rbRecoverFromLastRevision As System.Windows.Forms.RadioButton
    Friend WithEvents rbRecoverFromCopy As System.Windows.Forms.RadioButton
    Friend WithEvents rbOpenFolderItWasLocated As System.Windows.Forms.RadioButton
End Class
