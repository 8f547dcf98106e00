<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPublishTagCloud
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPublishTagCloud))
        Me.btnTagCloudExplorer = New System.Windows.Forms.Button()
        Me.tbAutomaticTagCloudFilePath = New System.Windows.Forms.TextBox()
        Me.cbPublishAutomaticTagCloud = New System.Windows.Forms.CheckBox()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnTagCloudExplorer
        '
        Me.btnTagCloudExplorer.Location = New System.Drawing.Point(308, 33)
        Me.btnTagCloudExplorer.Name = "btnTagCloudExplorer"
        Me.btnTagCloudExplorer.Size = New System.Drawing.Size(24, 23)
        Me.btnTagCloudExplorer.TabIndex = 13
        Me.btnTagCloudExplorer.Text = "..."
        Me.btnTagCloudExplorer.UseVisualStyleBackColor = True
        '
        'tbAutomaticTagCloudFilePath
        '
        Me.tbAutomaticTagCloudFilePath.Location = New System.Drawing.Point(12, 35)
        Me.tbAutomaticTagCloudFilePath.Name = "tbAutomaticTagCloudFilePath"
        Me.tbAutomaticTagCloudFilePath.Size = New System.Drawing.Size(290, 20)
        Me.tbAutomaticTagCloudFilePath.TabIndex = 12
        '
        'cbPublishAutomaticTagCloud
        '
        Me.cbPublishAutomaticTagCloud.AutoSize = True
        Me.cbPublishAutomaticTagCloud.Location = New System.Drawing.Point(12, 12)
        Me.cbPublishAutomaticTagCloud.Name = "cbPublishAutomaticTagCloud"
        Me.cbPublishAutomaticTagCloud.Size = New System.Drawing.Size(285, 17)
        Me.cbPublishAutomaticTagCloud.TabIndex = 11
        Me.cbPublishAutomaticTagCloud.Text = "Automatically publish this tag cloud in the following file :"
        Me.cbPublishAutomaticTagCloud.UseVisualStyleBackColor = True
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(92, 61)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(75, 23)
        Me.btnAccept.TabIndex = 14
        Me.btnAccept.Text = "&Accept"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(173, 61)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FormPublishTagCloud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(339, 93)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.btnTagCloudExplorer)
        Me.Controls.Add(Me.tbAutomaticTagCloudFilePath)
        Me.Controls.Add(Me.cbPublishAutomaticTagCloud)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPublishTagCloud"
        Me.Text = "Tag cloud publication"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnTagCloudExplorer As System.Windows.Forms.Button
    Friend WithEvents tbAutomaticTagCloudFilePath As System.Windows.Forms.TextBox
    Friend WithEvents cbPublishAutomaticTagCloud As System.Windows.Forms.CheckBox
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
