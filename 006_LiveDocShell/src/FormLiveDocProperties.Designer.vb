<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLiveDocProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLiveDocProperties))
        Me.gbInitialInformation = New System.Windows.Forms.GroupBox
        Me.tbInitialLocation = New System.Windows.Forms.TextBox
        Me.lblRegistrationDate = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbCurrentInformation = New System.Windows.Forms.GroupBox
        Me.tbCurrentLocation = New System.Windows.Forms.TextBox
        Me.lblCurrentLocationDate = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.gbEvolution = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnSetStartingDate = New System.Windows.Forms.Button
        Me.dpCalendar = New System.Windows.Forms.DateTimePicker
        Me.cbDocumentInformation = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tcGrafica = New Steema.TeeChart.TChart
        Me.GraphSerie = New Steema.TeeChart.Styles.FastLine
        Me.gbInitialInformation.SuspendLayout()
        Me.gbCurrentInformation.SuspendLayout()
        Me.gbEvolution.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbInitialInformation
        '
        Me.gbInitialInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInitialInformation.Controls.Add(Me.tbInitialLocation)
        Me.gbInitialInformation.Controls.Add(Me.lblRegistrationDate)
        Me.gbInitialInformation.Controls.Add(Me.Label2)
        Me.gbInitialInformation.Controls.Add(Me.Label1)
        Me.gbInitialInformation.Location = New System.Drawing.Point(12, 12)
        Me.gbInitialInformation.Name = "gbInitialInformation"
        Me.gbInitialInformation.Size = New System.Drawing.Size(931, 75)
        Me.gbInitialInformation.TabIndex = 0
        Me.gbInitialInformation.TabStop = False
        Me.gbInitialInformation.Text = "Initial information"
        '
        'tbInitialLocation
        '
        Me.tbInitialLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbInitialLocation.Location = New System.Drawing.Point(92, 46)
        Me.tbInitialLocation.Name = "tbInitialLocation"
        Me.tbInitialLocation.ReadOnly = True
        Me.tbInitialLocation.Size = New System.Drawing.Size(833, 20)
        Me.tbInitialLocation.TabIndex = 9
        '
        'lblRegistrationDate
        '
        Me.lblRegistrationDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRegistrationDate.Location = New System.Drawing.Point(92, 25)
        Me.lblRegistrationDate.Name = "lblRegistrationDate"
        Me.lblRegistrationDate.Size = New System.Drawing.Size(833, 13)
        Me.lblRegistrationDate.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Registered at :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Initial location :"
        '
        'gbCurrentInformation
        '
        Me.gbCurrentInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCurrentInformation.Controls.Add(Me.tbCurrentLocation)
        Me.gbCurrentInformation.Controls.Add(Me.lblCurrentLocationDate)
        Me.gbCurrentInformation.Controls.Add(Me.Label4)
        Me.gbCurrentInformation.Controls.Add(Me.Label6)
        Me.gbCurrentInformation.Location = New System.Drawing.Point(12, 93)
        Me.gbCurrentInformation.Name = "gbCurrentInformation"
        Me.gbCurrentInformation.Size = New System.Drawing.Size(931, 81)
        Me.gbCurrentInformation.TabIndex = 1
        Me.gbCurrentInformation.TabStop = False
        Me.gbCurrentInformation.Text = "Current information"
        '
        'tbCurrentLocation
        '
        Me.tbCurrentLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbCurrentLocation.Location = New System.Drawing.Point(92, 50)
        Me.tbCurrentLocation.Name = "tbCurrentLocation"
        Me.tbCurrentLocation.ReadOnly = True
        Me.tbCurrentLocation.Size = New System.Drawing.Size(833, 20)
        Me.tbCurrentLocation.TabIndex = 8
        '
        'lblCurrentLocationDate
        '
        Me.lblCurrentLocationDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurrentLocationDate.Location = New System.Drawing.Point(92, 29)
        Me.lblCurrentLocationDate.Name = "lblCurrentLocationDate"
        Me.lblCurrentLocationDate.Size = New System.Drawing.Size(833, 13)
        Me.lblCurrentLocationDate.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Located at :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Current location :"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(868, 468)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'gbEvolution
        '
        Me.gbEvolution.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbEvolution.BackColor = System.Drawing.SystemColors.Control
        Me.gbEvolution.Controls.Add(Me.Label5)
        Me.gbEvolution.Controls.Add(Me.btnSetStartingDate)
        Me.gbEvolution.Controls.Add(Me.dpCalendar)
        Me.gbEvolution.Controls.Add(Me.cbDocumentInformation)
        Me.gbEvolution.Controls.Add(Me.Label3)
        Me.gbEvolution.Controls.Add(Me.tcGrafica)
        Me.gbEvolution.Location = New System.Drawing.Point(12, 180)
        Me.gbEvolution.Name = "gbEvolution"
        Me.gbEvolution.Size = New System.Drawing.Size(931, 282)
        Me.gbEvolution.TabIndex = 4
        Me.gbEvolution.TabStop = False
        Me.gbEvolution.Text = "Evolution"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(721, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Starting date"
        '
        'btnSetStartingDate
        '
        Me.btnSetStartingDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetStartingDate.Image = My.Resources.Resources.Calendar
        Me.btnSetStartingDate.Location = New System.Drawing.Point(900, 14)
        Me.btnSetStartingDate.Name = "btnSetStartingDate"
        Me.btnSetStartingDate.Size = New System.Drawing.Size(25, 23)
        Me.btnSetStartingDate.TabIndex = 6
        Me.btnSetStartingDate.UseVisualStyleBackColor = True
        '
        'dpCalendar
        '
        Me.dpCalendar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dpCalendar.CustomFormat = ""
        Me.dpCalendar.DropDownAlign = System.Windows.Forms.LeftRightAlignment.Right
        Me.dpCalendar.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpCalendar.Location = New System.Drawing.Point(794, 15)
        Me.dpCalendar.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpCalendar.Name = "dpCalendar"
        Me.dpCalendar.Size = New System.Drawing.Size(100, 20)
        Me.dpCalendar.TabIndex = 5
        '
        'cbDocumentInformation
        '
        Me.cbDocumentInformation.FormattingEnabled = True
        Me.cbDocumentInformation.Items.AddRange(New Object() {"Document size evolution", "Revisions changes", "Work done"})
        Me.cbDocumentInformation.Location = New System.Drawing.Point(122, 14)
        Me.cbDocumentInformation.Name = "cbDocumentInformation"
        Me.cbDocumentInformation.Size = New System.Drawing.Size(191, 21)
        Me.cbDocumentInformation.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Document information"
        '
        'tcGrafica
        '
        Me.tcGrafica.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcGrafica.Aspect.Chart3DPercent = 0
        Me.tcGrafica.Aspect.ElevationFloat = 345
        Me.tcGrafica.Aspect.RotationFloat = 345
        Me.tcGrafica.Aspect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.tcGrafica.Aspect.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.tcGrafica.Aspect.View3D = false
        Me.tcGrafica.Axes.Bottom.AutomaticMaximum = false
        Me.tcGrafica.Axes.Bottom.AutomaticMinimum = false
        Me.tcGrafica.Axes.Bottom.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.tcGrafica.Axes.Bottom.Grid.ZPosition = 0
        Me.tcGrafica.Axes.Bottom.Labels.DateTimeFormat = "dd/MM/yyyy"
        Me.tcGrafica.Axes.Bottom.Labels.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Bottom.Labels.Font.Size = 7
        Me.tcGrafica.Axes.Bottom.Labels.Font.SizeFloat = 7!
        Me.tcGrafica.Axes.Bottom.Labels.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Bottom.Labels.Shadow.Visible = false
        Me.tcGrafica.Axes.Bottom.Maximum = 39351.05997847222
        Me.tcGrafica.Axes.Bottom.MaximumOffset = 20
        Me.tcGrafica.Axes.Bottom.Minimum = 39327.05509891204
        Me.tcGrafica.Axes.Bottom.MinorTickCount = 0
        Me.tcGrafica.Axes.Bottom.TickOnLabelsOnly = false
        Me.tcGrafica.Axes.Bottom.Title.Caption = "Revision date"
        Me.tcGrafica.Axes.Bottom.Title.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Bottom.Title.Font.Size = 6
        Me.tcGrafica.Axes.Bottom.Title.Font.SizeFloat = 6!
        Me.tcGrafica.Axes.Bottom.Title.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Bottom.Title.Lines = New String() {"Revision date"}
        Me.tcGrafica.Axes.Bottom.Title.Shadow.Visible = false
        Me.tcGrafica.Axes.Depth.Automatic = true
        Me.tcGrafica.Axes.Depth.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.tcGrafica.Axes.Depth.Grid.ZPosition = 0
        Me.tcGrafica.Axes.Depth.Labels.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Depth.Labels.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Depth.Labels.Shadow.Visible = false
        Me.tcGrafica.Axes.Depth.Title.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Depth.Title.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Depth.Title.Shadow.Visible = false
        Me.tcGrafica.Axes.DepthTop.Automatic = true
        Me.tcGrafica.Axes.DepthTop.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.tcGrafica.Axes.DepthTop.Grid.ZPosition = 0
        Me.tcGrafica.Axes.DepthTop.Labels.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.DepthTop.Labels.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.DepthTop.Labels.Shadow.Visible = false
        Me.tcGrafica.Axes.DepthTop.Title.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.DepthTop.Title.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.DepthTop.Title.Shadow.Visible = false
        Me.tcGrafica.Axes.Left.AutomaticMaximum = false
        Me.tcGrafica.Axes.Left.AutomaticMinimum = false
        Me.tcGrafica.Axes.Left.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.tcGrafica.Axes.Left.Grid.ZPosition = 0
        Me.tcGrafica.Axes.Left.Labels.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Left.Labels.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Left.Labels.Shadow.Visible = false
        Me.tcGrafica.Axes.Left.Maximum = 1520
        Me.tcGrafica.Axes.Left.MaximumOffset = 33
        Me.tcGrafica.Axes.Left.Minimum = 0
        Me.tcGrafica.Axes.Left.Title.Caption = "Size (bytes)"
        Me.tcGrafica.Axes.Left.Title.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Left.Title.Font.Size = 7
        Me.tcGrafica.Axes.Left.Title.Font.SizeFloat = 7!
        Me.tcGrafica.Axes.Left.Title.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Left.Title.Lines = New String() {"Size (bytes)"}
        Me.tcGrafica.Axes.Left.Title.Shadow.Visible = false
        Me.tcGrafica.Axes.Right.Automatic = true
        Me.tcGrafica.Axes.Right.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.tcGrafica.Axes.Right.Grid.ZPosition = 0
        Me.tcGrafica.Axes.Right.Labels.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Right.Labels.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Right.Labels.Shadow.Visible = false
        Me.tcGrafica.Axes.Right.Title.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Right.Title.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Right.Title.Shadow.Visible = false
        Me.tcGrafica.Axes.Right.Visible = false
        Me.tcGrafica.Axes.Top.Automatic = true
        Me.tcGrafica.Axes.Top.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.tcGrafica.Axes.Top.Grid.ZPosition = 0
        Me.tcGrafica.Axes.Top.Labels.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Top.Labels.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Top.Labels.Shadow.Visible = false
        Me.tcGrafica.Axes.Top.Title.Font.Shadow.Visible = false
        Me.tcGrafica.Axes.Top.Title.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Axes.Top.Title.Shadow.Visible = false
        Me.tcGrafica.Axes.Top.Visible = false
        Me.tcGrafica.BackColor = System.Drawing.Color.Transparent
        Me.tcGrafica.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.tcGrafica.Footer.Font.Shadow.Visible = false
        Me.tcGrafica.Footer.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Footer.Shadow.Visible = false
        Me.tcGrafica.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tcGrafica.Header.Font.Brush.Color = System.Drawing.Color.Black
        Me.tcGrafica.Header.Font.Name = "Tahoma"
        Me.tcGrafica.Header.Font.Shadow.Visible = false
        Me.tcGrafica.Header.Font.Size = 9
        Me.tcGrafica.Header.Font.SizeFloat = 9!
        Me.tcGrafica.Header.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Header.Lines = New String() {"Document size evolution"}
        Me.tcGrafica.Header.Shadow.Visible = false
        Me.tcGrafica.Header.Visible = false
        Me.tcGrafica.Legend.Alignment = Steema.TeeChart.LegendAlignments.Bottom
        Me.tcGrafica.Legend.Font.Shadow.Visible = false
        Me.tcGrafica.Legend.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Legend.Title.Font.Bold = true
        Me.tcGrafica.Legend.Title.Font.Shadow.Visible = false
        Me.tcGrafica.Legend.Title.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.Legend.Title.Pen.Visible = false
        Me.tcGrafica.Legend.Title.Shadow.Visible = false
        Me.tcGrafica.Legend.Visible = false
        Me.tcGrafica.Location = New System.Drawing.Point(9, 38)
        Me.tcGrafica.Name = "tcGrafica"
        Me.tcGrafica.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None
        Me.tcGrafica.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tcGrafica.Panel.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tcGrafica.Panel.MarginBottom = 2
        Me.tcGrafica.Panel.MarginLeft = 12
        Me.tcGrafica.Panel.MarginRight = 2
        Me.tcGrafica.Panel.MarginTop = 2
        Me.tcGrafica.Panel.MarginUnits = Steema.TeeChart.PanelMarginUnits.Pixels
        Me.tcGrafica.Panel.Shadow.Visible = false
        Me.tcGrafica.Panning.Allow = Steema.TeeChart.ScrollModes.Vertical
        Me.tcGrafica.Panning.MouseButton = System.Windows.Forms.MouseButtons.Left
        Me.tcGrafica.Series.Add(Me.GraphSerie)
        Me.tcGrafica.Size = New System.Drawing.Size(916, 238)
        Me.tcGrafica.SubFooter.AdjustFrame = false
        Me.tcGrafica.SubFooter.Font.Brush.Color = System.Drawing.Color.Black
        Me.tcGrafica.SubFooter.Font.Shadow.Visible = false
        Me.tcGrafica.SubFooter.Font.Size = 7
        Me.tcGrafica.SubFooter.Font.SizeFloat = 7!
        Me.tcGrafica.SubFooter.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.SubFooter.Lines = New String() {""}
        Me.tcGrafica.SubFooter.Shadow.Visible = false
        Me.tcGrafica.SubFooter.Visible = false
        Me.tcGrafica.SubHeader.Font.Shadow.Visible = false
        Me.tcGrafica.SubHeader.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.tcGrafica.SubHeader.Shadow.Visible = false
        Me.tcGrafica.TabIndex = 2
        Me.tcGrafica.Walls.Back.AutoHide = false
        Me.tcGrafica.Walls.Back.Shadow.Visible = false
        Me.tcGrafica.Walls.Bottom.AutoHide = false
        Me.tcGrafica.Walls.Bottom.Shadow.Visible = false
        Me.tcGrafica.Walls.Left.AutoHide = false
        Me.tcGrafica.Walls.Left.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tcGrafica.Walls.Left.Shadow.Visible = false
        Me.tcGrafica.Walls.Right.AutoHide = false
        Me.tcGrafica.Walls.Right.Shadow.Visible = false
        Me.tcGrafica.Zoom.Animated = true
        Me.tcGrafica.Zoom.Direction = Steema.TeeChart.ZoomDirections.Horizontal
        Me.tcGrafica.Zoom.MouseButton = System.Windows.Forms.MouseButtons.Right
        '
        'GraphSerie
        '
        Me.GraphSerie.Depth = 0
        Me.GraphSerie.LinePen.Color = System.Drawing.Color.Red
        Me.GraphSerie.LinePen.EndCap = System.Drawing.Drawing2D.LineCap.Round
        Me.GraphSerie.LinePen.Width = 5
        Me.GraphSerie.Marks.Arrow.Visible = false
        Me.GraphSerie.Marks.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GraphSerie.Marks.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GraphSerie.Marks.Gradient.UseMiddle = true
        Me.GraphSerie.Marks.Gradient.Visible = true
        Me.GraphSerie.Marks.Brush.Solid = false
        Me.GraphSerie.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.GraphSerie.Marks.Callout.ArrowHeadSize = 8
        Me.GraphSerie.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.GraphSerie.Marks.Callout.Distance = 0
        Me.GraphSerie.Marks.Callout.Draw3D = false
        Me.GraphSerie.Marks.Callout.Length = 10
        Me.GraphSerie.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.GraphSerie.Marks.Font.Shadow.Visible = false
        Me.GraphSerie.Marks.Font.Unit = System.Drawing.GraphicsUnit.World
        Me.GraphSerie.Marks.Symbol.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GraphSerie.Marks.Visible = true
        Me.GraphSerie.Stairs = true
        Me.GraphSerie.Title = "bar1"
        Me.GraphSerie.XValues.DataMember = "X"
        Me.GraphSerie.XValues.DateTime = true
        Me.GraphSerie.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.GraphSerie.YValues.DataMember = "Y"
        '
        'FormLiveDocProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(955, 503)
        Me.Controls.Add(Me.gbEvolution)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.gbCurrentInformation)
        Me.Controls.Add(Me.gbInitialInformation)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormLiveDocProperties"
        Me.Text = "FormDocumentProperties"
        Me.gbInitialInformation.ResumeLayout(false)
        Me.gbInitialInformation.PerformLayout
        Me.gbCurrentInformation.ResumeLayout(false)
        Me.gbCurrentInformation.PerformLayout
        Me.gbEvolution.ResumeLayout(false)
        Me.gbEvolution.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents gbInitialInformation As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbCurrentInformation As System.Windows.Forms.GroupBox
    Friend WithEvents lblRegistrationDate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentLocationDate As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbInitialLocation As System.Windows.Forms.TextBox
    Friend WithEvents tbCurrentLocation As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents gbEvolution As System.Windows.Forms.GroupBox
    Friend WithEvents cbDocumentInformation As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tcGrafica As Steema.TeeChart.TChart
    Friend WithEvents GraphSerie As Steema.TeeChart.Styles.FastLine
    Friend WithEvents dpCalendar As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSetStartingDate As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
