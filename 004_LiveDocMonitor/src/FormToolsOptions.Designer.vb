<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormToolsOptions
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormToolsOptions))
        Me.tcOptions = New System.Windows.Forms.TabControl()
        Me.tabFilesAndFolders = New System.Windows.Forms.TabPage()
        Me.btnMyLiveDocumentsFolder = New System.Windows.Forms.Button()
        Me.tbMyLiveDocumentsFolder = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRevisionsFolder = New System.Windows.Forms.Button()
        Me.tbRevisionsFolder = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnLiveDocListFile = New System.Windows.Forms.Button()
        Me.tbLiveDocListFile = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabLiveArea = New System.Windows.Forms.TabPage()
        Me.cbIgnoreSystemFolders = New System.Windows.Forms.CheckBox()
        Me.tbFilesToIgnore = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbFilesOfInterest = New System.Windows.Forms.TextBox()
        Me.cbAutoSendFilesOfInterest = New System.Windows.Forms.CheckBox()
        Me.btnLiveAreasExplorer = New System.Windows.Forms.Button()
        Me.tbLiveArea = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.tcOptions.SuspendLayout()
        Me.tabFilesAndFolders.SuspendLayout()
        Me.tabLiveArea.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcOptions
        '
        Me.tcOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcOptions.Controls.Add(Me.tabFilesAndFolders)
        Me.tcOptions.Controls.Add(Me.tabLiveArea)
        Me.tcOptions.Location = New System.Drawing.Point(12, 12)
        Me.tcOptions.Name = "tcOptions"
        Me.tcOptions.SelectedIndex = 0
        Me.tcOptions.Size = New System.Drawing.Size(400, 194)
        Me.tcOptions.TabIndex = 6
        '
        'tabFilesAndFolders
        '
        Me.tabFilesAndFolders.Controls.Add(Me.btnMyLiveDocumentsFolder)
        Me.tabFilesAndFolders.Controls.Add(Me.tbMyLiveDocumentsFolder)
        Me.tabFilesAndFolders.Controls.Add(Me.Label3)
        Me.tabFilesAndFolders.Controls.Add(Me.btnRevisionsFolder)
        Me.tabFilesAndFolders.Controls.Add(Me.tbRevisionsFolder)
        Me.tabFilesAndFolders.Controls.Add(Me.Label2)
        Me.tabFilesAndFolders.Controls.Add(Me.btnLiveDocListFile)
        Me.tabFilesAndFolders.Controls.Add(Me.tbLiveDocListFile)
        Me.tabFilesAndFolders.Controls.Add(Me.Label1)
        Me.tabFilesAndFolders.Location = New System.Drawing.Point(4, 22)
        Me.tabFilesAndFolders.Name = "tabFilesAndFolders"
        Me.tabFilesAndFolders.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFilesAndFolders.Size = New System.Drawing.Size(392, 168)
        Me.tabFilesAndFolders.TabIndex = 0
        Me.tabFilesAndFolders.Text = "Files and folders"
        Me.tabFilesAndFolders.UseVisualStyleBackColor = True
        '
        'btnMyLiveDocumentsFolder
        '
        Me.btnMyLiveDocumentsFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMyLiveDocumentsFolder.Location = New System.Drawing.Point(360, 124)
        Me.btnMyLiveDocumentsFolder.Name = "btnMyLiveDocumentsFolder"
        Me.btnMyLiveDocumentsFolder.Size = New System.Drawing.Size(26, 23)
        Me.btnMyLiveDocumentsFolder.TabIndex = 14
        Me.btnMyLiveDocumentsFolder.Text = "..."
        Me.btnMyLiveDocumentsFolder.UseVisualStyleBackColor = True
        '
        'tbMyLiveDocumentsFolder
        '
        Me.tbMyLiveDocumentsFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbMyLiveDocumentsFolder.Location = New System.Drawing.Point(6, 126)
        Me.tbMyLiveDocumentsFolder.Name = "tbMyLiveDocumentsFolder"
        Me.tbMyLiveDocumentsFolder.Size = New System.Drawing.Size(348, 20)
        Me.tbMyLiveDocumentsFolder.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(133, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "My Live! Documents folder"
        '
        'btnRevisionsFolder
        '
        Me.btnRevisionsFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRevisionsFolder.Location = New System.Drawing.Point(360, 74)
        Me.btnRevisionsFolder.Name = "btnRevisionsFolder"
        Me.btnRevisionsFolder.Size = New System.Drawing.Size(26, 23)
        Me.btnRevisionsFolder.TabIndex = 11
        Me.btnRevisionsFolder.Text = "..."
        Me.btnRevisionsFolder.UseVisualStyleBackColor = True
        '
        'tbRevisionsFolder
        '
        Me.tbRevisionsFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevisionsFolder.Location = New System.Drawing.Point(6, 76)
        Me.tbRevisionsFolder.Name = "tbRevisionsFolder"
        Me.tbRevisionsFolder.Size = New System.Drawing.Size(348, 20)
        Me.tbRevisionsFolder.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Revisions folder"
        '
        'btnLiveDocListFile
        '
        Me.btnLiveDocListFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLiveDocListFile.Location = New System.Drawing.Point(360, 25)
        Me.btnLiveDocListFile.Name = "btnLiveDocListFile"
        Me.btnLiveDocListFile.Size = New System.Drawing.Size(26, 23)
        Me.btnLiveDocListFile.TabIndex = 8
        Me.btnLiveDocListFile.Text = "..."
        Me.btnLiveDocListFile.UseVisualStyleBackColor = True
        '
        'tbLiveDocListFile
        '
        Me.tbLiveDocListFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbLiveDocListFile.Location = New System.Drawing.Point(6, 27)
        Me.tbLiveDocListFile.Name = "tbLiveDocListFile"
        Me.tbLiveDocListFile.Size = New System.Drawing.Size(348, 20)
        Me.tbLiveDocListFile.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Live!Doc List file"
        '
        'tabLiveArea
        '
        Me.tabLiveArea.Controls.Add(Me.cbIgnoreSystemFolders)
        Me.tabLiveArea.Controls.Add(Me.tbFilesToIgnore)
        Me.tabLiveArea.Controls.Add(Me.Label5)
        Me.tabLiveArea.Controls.Add(Me.tbFilesOfInterest)
        Me.tabLiveArea.Controls.Add(Me.cbAutoSendFilesOfInterest)
        Me.tabLiveArea.Controls.Add(Me.btnLiveAreasExplorer)
        Me.tabLiveArea.Controls.Add(Me.tbLiveArea)
        Me.tabLiveArea.Controls.Add(Me.Label4)
        Me.tabLiveArea.Location = New System.Drawing.Point(4, 22)
        Me.tabLiveArea.Name = "tabLiveArea"
        Me.tabLiveArea.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLiveArea.Size = New System.Drawing.Size(392, 168)
        Me.tabLiveArea.TabIndex = 1
        Me.tabLiveArea.Text = "Live area"
        Me.tabLiveArea.UseVisualStyleBackColor = True
        '
        'cbIgnoreSystemFolders
        '
        Me.cbIgnoreSystemFolders.AutoSize = True
        Me.cbIgnoreSystemFolders.Location = New System.Drawing.Point(6, 136)
        Me.cbIgnoreSystemFolders.Name = "cbIgnoreSystemFolders"
        Me.cbIgnoreSystemFolders.Size = New System.Drawing.Size(191, 17)
        Me.cbIgnoreSystemFolders.TabIndex = 10
        Me.cbIgnoreSystemFolders.Text = "Ignore activity inside system folders"
        Me.cbIgnoreSystemFolders.UseVisualStyleBackColor = True
        '
        'tbFilesToIgnore
        '
        Me.tbFilesToIgnore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFilesToIgnore.Location = New System.Drawing.Point(6, 110)
        Me.tbFilesToIgnore.Name = "tbFilesToIgnore"
        Me.tbFilesToIgnore.Size = New System.Drawing.Size(380, 20)
        Me.tbFilesToIgnore.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(249, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Ignore activity of files with the following extensions :"
        '
        'tbFilesOfInterest
        '
        Me.tbFilesOfInterest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFilesOfInterest.Location = New System.Drawing.Point(6, 70)
        Me.tbFilesOfInterest.Name = "tbFilesOfInterest"
        Me.tbFilesOfInterest.Size = New System.Drawing.Size(380, 20)
        Me.tbFilesOfInterest.TabIndex = 7
        '
        'cbAutoSendFilesOfInterest
        '
        Me.cbAutoSendFilesOfInterest.AutoSize = True
        Me.cbAutoSendFilesOfInterest.Location = New System.Drawing.Point(6, 53)
        Me.cbAutoSendFilesOfInterest.Name = "cbAutoSendFilesOfInterest"
        Me.cbAutoSendFilesOfInterest.Size = New System.Drawing.Size(273, 17)
        Me.cbAutoSendFilesOfInterest.TabIndex = 6
        Me.cbAutoSendFilesOfInterest.Text = "Automatically send files with these extensions to live!"
        Me.cbAutoSendFilesOfInterest.UseVisualStyleBackColor = True
        '
        'btnLiveAreasExplorer
        '
        Me.btnLiveAreasExplorer.Location = New System.Drawing.Point(360, 25)
        Me.btnLiveAreasExplorer.Name = "btnLiveAreasExplorer"
        Me.btnLiveAreasExplorer.Size = New System.Drawing.Size(26, 23)
        Me.btnLiveAreasExplorer.TabIndex = 5
        Me.btnLiveAreasExplorer.Text = "..."
        Me.btnLiveAreasExplorer.UseVisualStyleBackColor = True
        '
        'tbLiveArea
        '
        Me.tbLiveArea.Location = New System.Drawing.Point(6, 27)
        Me.tbLiveArea.Name = "tbLiveArea"
        Me.tbLiveArea.Size = New System.Drawing.Size(348, 20)
        Me.tbLiveArea.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(211, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Select the drive or folder to be monitorized :"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(333, 212)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAccept
        '
        Me.btnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAccept.Location = New System.Drawing.Point(252, 212)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(75, 23)
        Me.btnAccept.TabIndex = 8
        Me.btnAccept.Text = "&Accept"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'FormToolsOptions
        '
        Me.AcceptButton = Me.btnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(423, 247)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tcOptions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormToolsOptions"
        Me.Text = "Live!Doc Monitor options"
        Me.tcOptions.ResumeLayout(False)
        Me.tabFilesAndFolders.ResumeLayout(False)
        Me.tabFilesAndFolders.PerformLayout()
        Me.tabLiveArea.ResumeLayout(False)
        Me.tabLiveArea.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabFilesAndFolders As System.Windows.Forms.TabPage
    Friend WithEvents btnRevisionsFolder As System.Windows.Forms.Button
    Friend WithEvents tbRevisionsFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnLiveDocListFile As System.Windows.Forms.Button
    Friend WithEvents tbLiveDocListFile As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabLiveArea As System.Windows.Forms.TabPage
    Friend WithEvents btnMyLiveDocumentsFolder As System.Windows.Forms.Button
    Friend WithEvents tbMyLiveDocumentsFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbFilesToIgnore As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbFilesOfInterest As System.Windows.Forms.TextBox
    Friend WithEvents cbAutoSendFilesOfInterest As System.Windows.Forms.CheckBox
    Friend WithEvents btnLiveAreasExplorer As System.Windows.Forms.Button
    Friend WithEvents tbLiveArea As System.Windows.Forms.TextBox
    Friend WithEvents cbIgnoreSystemFolders As System.Windows.Forms.CheckBox
End Class
