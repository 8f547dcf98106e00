<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLiveDocTagCloud
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLiveDocTagCloud))
        Me.wbLiveDocTagCloud = New System.Windows.Forms.WebBrowser
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSaveAs = New System.Windows.Forms.Button
        Me.gbInformation = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbFamilies = New System.Windows.Forms.RadioButton
        Me.rbLiveDocuments = New System.Windows.Forms.RadioButton
        Me.cbDocumentInformation = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnPublish = New System.Windows.Forms.Button
        Me.gbInformation.SuspendLayout()
        Me.SuspendLayout()
        '
        'wbLiveDocTagCloud
        '
        Me.wbLiveDocTagCloud.AllowWebBrowserDrop = False
        Me.wbLiveDocTagCloud.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wbLiveDocTagCloud.Location = New System.Drawing.Point(0, 82)
        Me.wbLiveDocTagCloud.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbLiveDocTagCloud.Name = "wbLiveDocTagCloud"
        Me.wbLiveDocTagCloud.Size = New System.Drawing.Size(327, 253)
        Me.wbLiveDocTagCloud.TabIndex = 0
        Me.wbLiveDocTagCloud.WebBrowserShortcutsEnabled = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(248, 341)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAs.Location = New System.Drawing.Point(167, 341)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveAs.TabIndex = 2
        Me.btnSaveAs.Text = "&Save as ..."
        Me.btnSaveAs.UseVisualStyleBackColor = True
        '
        'gbInformation
        '
        Me.gbInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInformation.Controls.Add(Me.Label1)
        Me.gbInformation.Controls.Add(Me.rbFamilies)
        Me.gbInformation.Controls.Add(Me.rbLiveDocuments)
        Me.gbInformation.Controls.Add(Me.cbDocumentInformation)
        Me.gbInformation.Controls.Add(Me.Label3)
        Me.gbInformation.Location = New System.Drawing.Point(6, 6)
        Me.gbInformation.Name = "gbInformation"
        Me.gbInformation.Size = New System.Drawing.Size(317, 70)
        Me.gbInformation.TabIndex = 7
        Me.gbInformation.TabStop = False
        Me.gbInformation.Text = "Select the information to be tagged"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Show tagged information of"
        '
        'rbFamilies
        '
        Me.rbFamilies.AutoSize = True
        Me.rbFamilies.Location = New System.Drawing.Point(252, 18)
        Me.rbFamilies.Name = "rbFamilies"
        Me.rbFamilies.Size = New System.Drawing.Size(62, 17)
        Me.rbFamilies.TabIndex = 10
        Me.rbFamilies.TabStop = True
        Me.rbFamilies.Text = "Families"
        Me.rbFamilies.UseVisualStyleBackColor = True
        '
        'rbLiveDocuments
        '
        Me.rbLiveDocuments.AutoSize = True
        Me.rbLiveDocuments.Location = New System.Drawing.Point(146, 18)
        Me.rbLiveDocuments.Name = "rbLiveDocuments"
        Me.rbLiveDocuments.Size = New System.Drawing.Size(100, 17)
        Me.rbLiveDocuments.TabIndex = 9
        Me.rbLiveDocuments.TabStop = True
        Me.rbLiveDocuments.Text = "Live documents"
        Me.rbLiveDocuments.UseVisualStyleBackColor = True
        '
        'cbDocumentInformation
        '
        Me.cbDocumentInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDocumentInformation.FormattingEnabled = True
        Me.cbDocumentInformation.Items.AddRange(New Object() {"Relocations", "Revisions", "Copies", "Lost time", "Usage time"})
        Me.cbDocumentInformation.Location = New System.Drawing.Point(122, 40)
        Me.cbDocumentInformation.Name = "cbDocumentInformation"
        Me.cbDocumentInformation.Size = New System.Drawing.Size(187, 21)
        Me.cbDocumentInformation.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Document information"
        '
        'btnPublish
        '
        Me.btnPublish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPublish.Location = New System.Drawing.Point(86, 341)
        Me.btnPublish.Name = "btnPublish"
        Me.btnPublish.Size = New System.Drawing.Size(75, 23)
        Me.btnPublish.TabIndex = 8
        Me.btnPublish.Text = "&Publish ..."
        Me.btnPublish.UseVisualStyleBackColor = True
        Me.btnPublish.Visible = True
        '
        'FormLiveDocTagCloud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 376)
        Me.Controls.Add(Me.btnPublish)
        Me.Controls.Add(Me.gbInformation)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.wbLiveDocTagCloud)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FormLiveDocTagCloud"
        Me.Text = "Live!Doc Tag Cloud"
        Me.gbInformation.ResumeLayout(False)
        Me.gbInformation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbLiveDocTagCloud As System.Windows.Forms.WebBrowser
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents gbInformation As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbFamilies As System.Windows.Forms.RadioButton
    Friend WithEvents rbLiveDocuments As System.Windows.Forms.RadioButton
    Friend WithEvents cbDocumentInformation As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPublish As System.Windows.Forms.Button
End Class
