<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHistory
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormHistory))
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnClose = New System.Windows.Forms.Button()
    Me.dgHistory = New System.Windows.Forms.DataGridView()
    Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colLocation = New System.Windows.Forms.DataGridViewTextBoxColumn()
    CType(Me.dgHistory, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(186, 13)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "Location history of the live document :"
    '
    'btnClose
    '
    Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnClose.Location = New System.Drawing.Point(442, 230)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(75, 23)
    Me.btnClose.TabIndex = 2
    Me.btnClose.Text = "&Close"
    Me.btnClose.UseVisualStyleBackColor = True
    '
    'dgHistory
    '
    Me.dgHistory.AllowUserToAddRows = False
    Me.dgHistory.AllowUserToDeleteRows = False
    Me.dgHistory.AllowUserToOrderColumns = True
    Me.dgHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dgHistory.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
    Me.dgHistory.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
    Me.dgHistory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.dgHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colLocation})
    Me.dgHistory.Location = New System.Drawing.Point(15, 25)
    Me.dgHistory.Name = "dgHistory"
    Me.dgHistory.RowHeadersVisible = False
    Me.dgHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgHistory.Size = New System.Drawing.Size(502, 199)
    Me.dgHistory.TabIndex = 3
    '
    'colDate
    '
    Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
    Me.colDate.HeaderText = "Date"
    Me.colDate.Name = "colDate"
    Me.colDate.ReadOnly = True
    Me.colDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colDate.ToolTipText = "Date and time of the historic location"
    Me.colDate.Width = 36
    '
    'colLocation
    '
    Me.colLocation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
    Me.colLocation.HeaderText = "Location and filename"
    Me.colLocation.MinimumWidth = 300
    Me.colLocation.Name = "colLocation"
    Me.colLocation.ReadOnly = True
    Me.colLocation.ToolTipText = "Historic location of the file"
    Me.colLocation.Width = 300
    '
    'FormHistory
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnClose
    Me.ClientSize = New System.Drawing.Size(529, 260)
    Me.Controls.Add(Me.dgHistory)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.Label1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "FormHistory"
    Me.Text = "FormHistory"
    CType(Me.dgHistory, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btnClose As System.Windows.Forms.Button
  Friend WithEvents dgHistory As System.Windows.Forms.DataGridView
  Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents colLocation As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
