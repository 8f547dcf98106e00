<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRevisions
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRevisions))
        Me.dgRevisions = New System.Windows.Forms.DataGridView()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHash = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colView = New System.Windows.Forms.DataGridViewButtonColumn()
        CType(Me.dgRevisions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgRevisions
        '
        Me.dgRevisions.AllowUserToAddRows = False
        Me.dgRevisions.AllowUserToDeleteRows = False
        Me.dgRevisions.AllowUserToResizeRows = False
        Me.dgRevisions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRevisions.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgRevisions.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgRevisions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgRevisions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgRevisions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colHash, Me.colView})
        Me.dgRevisions.Location = New System.Drawing.Point(12, 25)
        Me.dgRevisions.Name = "dgRevisions"
        Me.dgRevisions.ReadOnly = True
        Me.dgRevisions.RowHeadersVisible = False
        Me.dgRevisions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgRevisions.Size = New System.Drawing.Size(528, 208)
        Me.dgRevisions.TabIndex = 9
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(465, 239)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(207, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Registered revisions of the live document :"
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle2.Format = "G"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDate.Frozen = True
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDate.ToolTipText = "Date and time of creation of the live document revision"
        Me.colDate.Width = 36
        '
        'colHash
        '
        Me.colHash.Frozen = True
        Me.colHash.HeaderText = "Hash"
        Me.colHash.Name = "colHash"
        Me.colHash.ReadOnly = True
        Me.colHash.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colHash.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHash.ToolTipText = "Hash code of the live document revision"
        Me.colHash.Width = 38
        '
        'colView
        '
        Me.colView.Frozen = True
        Me.colView.HeaderText = "View"
        Me.colView.MinimumWidth = 30
        Me.colView.Name = "colView"
        Me.colView.ReadOnly = True
        Me.colView.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colView.Text = "..."
        Me.colView.ToolTipText = "Open the live document revision"
        Me.colView.UseColumnTextForButtonValue = True
        Me.colView.Width = 36
        '
        'FormRevisions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 266)
        Me.Controls.Add(Me.dgRevisions)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormRevisions"
        Me.Text = "FormRevisions"
        CType(Me.dgRevisions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgRevisions As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHash As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colView As System.Windows.Forms.DataGridViewButtonColumn
End Class
