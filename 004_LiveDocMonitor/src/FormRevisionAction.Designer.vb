<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRevisionAction
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRevisionAction))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbRemove = New System.Windows.Forms.RadioButton()
        Me.rbSetAsCurrent = New System.Windows.Forms.RadioButton()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.rbReviewIt = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRevisionDate = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbReviewIt)
        Me.GroupBox1.Controls.Add(Me.rbRemove)
        Me.GroupBox1.Controls.Add(Me.rbSetAsCurrent)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(268, 93)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "What do you want to do with this revision?"
        '
        'rbRemove
        '
        Me.rbRemove.AutoSize = True
        Me.rbRemove.Location = New System.Drawing.Point(6, 65)
        Me.rbRemove.Name = "rbRemove"
        Me.rbRemove.Size = New System.Drawing.Size(73, 17)
        Me.rbRemove.TabIndex = 1
        Me.rbRemove.Text = "Remove it"
        Me.rbRemove.UseVisualStyleBackColor = True
        '
        'rbSetAsCurrent
        '
        Me.rbSetAsCurrent.AutoSize = True
        Me.rbSetAsCurrent.Location = New System.Drawing.Point(6, 42)
        Me.rbSetAsCurrent.Name = "rbSetAsCurrent"
        Me.rbSetAsCurrent.Size = New System.Drawing.Size(180, 17)
        Me.rbSetAsCurrent.TabIndex = 0
        Me.rbSetAsCurrent.Text = "Set as current document content"
        Me.rbSetAsCurrent.UseVisualStyleBackColor = True
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(123, 134)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(75, 23)
        Me.btnAccept.TabIndex = 2
        Me.btnAccept.Text = "&Accept"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(204, 134)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'rbReviewIt
        '
        Me.rbReviewIt.AutoSize = True
        Me.rbReviewIt.Checked = True
        Me.rbReviewIt.Location = New System.Drawing.Point(6, 19)
        Me.rbReviewIt.Name = "rbReviewIt"
        Me.rbReviewIt.Size = New System.Drawing.Size(113, 17)
        Me.rbReviewIt.TabIndex = 3
        Me.rbReviewIt.TabStop = True
        Me.rbReviewIt.Text = "Review its content"
        Me.rbReviewIt.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Revision date :"
        '
        'lblRevisionDate
        '
        Me.lblRevisionDate.AutoSize = True
        Me.lblRevisionDate.Location = New System.Drawing.Point(85, 9)
        Me.lblRevisionDate.Name = "lblRevisionDate"
        Me.lblRevisionDate.Size = New System.Drawing.Size(81, 13)
        Me.lblRevisionDate.TabIndex = 5
        Me.lblRevisionDate.Text = "lblRevisionDate"
        '
        'FormRevisionAction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 169)
        Me.Controls.Add(Me.lblRevisionDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormRevisionAction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Live!Doc revision"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbRemove As System.Windows.Forms.RadioButton
    Friend WithEvents rbSetAsCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rbReviewIt As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRevisionDate As System.Windows.Forms.Label
End Class
