<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckIntegrityUserActionForm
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CheckIntegrityUserActionForm))
		Me.gbUserActions = New System.Windows.Forms.GroupBox
		Me.rbFindLiveDocManually = New System.Windows.Forms.RadioButton
		Me.rbRemoveLiveDoc = New System.Windows.Forms.RadioButton
		Me.rbLiveDocIsLost = New System.Windows.Forms.RadioButton
		Me.rbIsANewName = New System.Windows.Forms.RadioButton
		Me.rbIsANewRevision = New System.Windows.Forms.RadioButton
		Me.btnAccept = New System.Windows.Forms.Button
		Me.cbDoTheSame = New System.Windows.Forms.CheckBox
		Me.lblMessage = New System.Windows.Forms.Label
		Me.btnCancel = New System.Windows.Forms.Button
		Me.gbUserActions.SuspendLayout()
		Me.SuspendLayout()
		'
		'gbUserActions
		'
		Me.gbUserActions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.gbUserActions.Controls.Add(Me.rbFindLiveDocManually)
		Me.gbUserActions.Controls.Add(Me.rbRemoveLiveDoc)
		Me.gbUserActions.Controls.Add(Me.rbLiveDocIsLost)
		Me.gbUserActions.Controls.Add(Me.rbIsANewName)
		Me.gbUserActions.Controls.Add(Me.rbIsANewRevision)
		Me.gbUserActions.Location = New System.Drawing.Point(12, 55)
		Me.gbUserActions.Name = "gbUserActions"
		Me.gbUserActions.Size = New System.Drawing.Size(322, 144)
		Me.gbUserActions.TabIndex = 2
		Me.gbUserActions.TabStop = False
		Me.gbUserActions.Text = "What do you want to do now?"
		'
		'rbFindLiveDocManually
		'
		Me.rbFindLiveDocManually.AutoSize = True
		Me.rbFindLiveDocManually.Location = New System.Drawing.Point(7, 111)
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
		Me.rbRemoveLiveDoc.Location = New System.Drawing.Point(7, 65)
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
		Me.rbLiveDocIsLost.Location = New System.Drawing.Point(7, 88)
		Me.rbLiveDocIsLost.Name = "rbLiveDocIsLost"
		Me.rbLiveDocIsLost.Size = New System.Drawing.Size(186, 17)
		Me.rbLiveDocIsLost.TabIndex = 3
		Me.rbLiveDocIsLost.TabStop = True
		Me.rbLiveDocIsLost.Text = "Consider the live document as lost"
		Me.rbLiveDocIsLost.UseVisualStyleBackColor = True
		'
		'rbIsANewName
		'
		Me.rbIsANewName.AutoSize = True
		Me.rbIsANewName.Location = New System.Drawing.Point(6, 42)
		Me.rbIsANewName.Name = "rbIsANewName"
		Me.rbIsANewName.Size = New System.Drawing.Size(288, 17)
		Me.rbIsANewName.TabIndex = 1
		Me.rbIsANewName.TabStop = True
		Me.rbIsANewName.Text = "Consider it as the new live document location and name"
		Me.rbIsANewName.UseVisualStyleBackColor = True
		'
		'rbIsANewRevision
		'
		Me.rbIsANewRevision.AutoSize = True
		Me.rbIsANewRevision.Location = New System.Drawing.Point(6, 19)
		Me.rbIsANewRevision.Name = "rbIsANewRevision"
		Me.rbIsANewRevision.Size = New System.Drawing.Size(228, 17)
		Me.rbIsANewRevision.TabIndex = 0
		Me.rbIsANewRevision.TabStop = True
		Me.rbIsANewRevision.Text = "Consider it as a new live document revision"
		Me.rbIsANewRevision.UseVisualStyleBackColor = True
		'
		'btnAccept
		'
		Me.btnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnAccept.Location = New System.Drawing.Point(178, 238)
		Me.btnAccept.Name = "btnAccept"
		Me.btnAccept.Size = New System.Drawing.Size(75, 23)
		Me.btnAccept.TabIndex = 3
		Me.btnAccept.Text = "&Accept"
		Me.btnAccept.UseVisualStyleBackColor = True
		'
		'cbDoTheSame
		'
		Me.cbDoTheSame.AutoSize = True
		Me.cbDoTheSame.Location = New System.Drawing.Point(12, 205)
		Me.cbDoTheSame.Name = "cbDoTheSame"
		Me.cbDoTheSame.Size = New System.Drawing.Size(298, 17)
		Me.cbDoTheSame.TabIndex = 4
		Me.cbDoTheSame.Text = "Do the same if it happens again with other live documents"
		Me.cbDoTheSame.UseVisualStyleBackColor = True
		'
		'lblMessage
		'
		Me.lblMessage.Location = New System.Drawing.Point(12, 9)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(322, 43)
		Me.lblMessage.TabIndex = 5
		Me.lblMessage.Text = "User Action Message"
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(259, 238)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 6
		Me.btnCancel.Text = "&Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'CheckIntegrityUserActionForm
		'
		Me.AcceptButton = Me.btnAccept
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(346, 273)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.lblMessage)
		Me.Controls.Add(Me.cbDoTheSame)
		Me.Controls.Add(Me.btnAccept)
		Me.Controls.Add(Me.gbUserActions)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "CheckIntegrityUserActionForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Live documents integrity check"
		Me.gbUserActions.ResumeLayout(False)
		Me.gbUserActions.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents gbUserActions As System.Windows.Forms.GroupBox
	Friend WithEvents rbIsANewRevision As System.Windows.Forms.RadioButton
	Friend WithEvents rbRemoveLiveDoc As System.Windows.Forms.RadioButton
	Friend WithEvents rbLiveDocIsLost As System.Windows.Forms.RadioButton
	Friend WithEvents rbIsANewName As System.Windows.Forms.RadioButton
	Friend WithEvents rbFindLiveDocManually As System.Windows.Forms.RadioButton
	Friend WithEvents btnAccept As System.Windows.Forms.Button
	Friend WithEvents cbDoTheSame As System.Windows.Forms.CheckBox
	Friend WithEvents lblMessage As System.Windows.Forms.Label
	Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
