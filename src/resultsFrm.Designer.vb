Partial Class resultsFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ChartArea36 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend36 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series36 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Title7 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title8 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title9 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim ChartArea37 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend37 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series37 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Title10 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title11 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title12 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim ChartArea38 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend38 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series38 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Series38b As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Title13 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title14 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title15 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim ChartArea39 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend39 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series39 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Title16 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title17 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title18 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim ChartArea40 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend40 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series40 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Title19 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title20 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title21 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim ChartArea41 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend41 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series41 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Title22 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title23 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Dim Title24 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.AlignmentTab = New System.Windows.Forms.TabPage
        Me.AlignmentPictureBox = New System.Windows.Forms.PictureBox
        Me.spotstatTab = New System.Windows.Forms.TabPage
        Me.ErrorChart = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.ScatterChart = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.backgroundTab = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.DownBtn = New System.Windows.Forms.Button
        Me.UpBtn = New System.Windows.Forms.Button
        Me.AutoBtn = New System.Windows.Forms.Button
        Me.UseNewBackgroundButton = New System.Windows.Forms.Button
        Me.TextBackground = New System.Windows.Forms.TextBox
        Me.BackgroundChart = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.specifTab = New System.Windows.Forms.TabPage
        Me.MultiPeptideToBkButton = New System.Windows.Forms.RadioButton
        Me.SinglePeptideSpecificityButton = New System.Windows.Forms.RadioButton
        Me.MultiPeptideSpecificityButton = New System.Windows.Forms.RadioButton
        Me.SpecificityChart = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.ReactivityTab = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.ModForReactivityBox = New System.Windows.Forms.ComboBox
        Me.ReactivityChart = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.ModificationAnalysis = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.ModForAnalysisBox = New System.Windows.Forms.ComboBox
        Me.ModificationAnalysisChart = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.AnnotatedArrayTab = New System.Windows.Forms.TabPage
        Me.ShowSpecButton = New System.Windows.Forms.Button
        Me.BothChckBox = New System.Windows.Forms.CheckBox
        Me.GridChckBox = New System.Windows.Forms.CheckBox
        Me.ResetBtn = New System.Windows.Forms.Button
        Me.mod2Box = New System.Windows.Forms.ComboBox
        Me.mod1Box = New System.Windows.Forms.ComboBox
        Me.mod3Box = New System.Windows.Forms.ComboBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.arrayPict = New System.Windows.Forms.PictureBox
        Me.IntensitiesCSVTab = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.RankedModificationsTabTextBox = New System.Windows.Forms.RichTextBox
        Me.RankedPeptideTextBox = New System.Windows.Forms.RichTextBox
        Me.IntensitiesTextBox = New System.Windows.Forms.RichTextBox
        Me.logTab = New System.Windows.Forms.TabPage
        Me.Protocol = New System.Windows.Forms.RichTextBox
        Me.SaveArrayDlg = New System.Windows.Forms.SaveFileDialog
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenSlideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveItem0AsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveItem1AsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveItem2AsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TabAddModification = New System.Windows.Forms.ToolStripMenuItem
        Me.TabDeleteTab = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutArrayAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoOutputWarningBox = New System.Windows.Forms.Label
        Me.AnnotationToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl.SuspendLayout()
        Me.AlignmentTab.SuspendLayout()
        CType(Me.AlignmentPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spotstatTab.SuspendLayout()
        CType(Me.ErrorChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScatterChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.backgroundTab.SuspendLayout()
        CType(Me.BackgroundChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.specifTab.SuspendLayout()
        CType(Me.SpecificityChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReactivityTab.SuspendLayout()
        CType(Me.ReactivityChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ModificationAnalysis.SuspendLayout()
        CType(Me.ModificationAnalysisChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AnnotatedArrayTab.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.arrayPict, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IntensitiesCSVTab.SuspendLayout()
        Me.logTab.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.AlignmentTab)
        Me.TabControl.Controls.Add(Me.spotstatTab)
        Me.TabControl.Controls.Add(Me.backgroundTab)
        Me.TabControl.Controls.Add(Me.specifTab)
        Me.TabControl.Controls.Add(Me.ReactivityTab)
        Me.TabControl.Controls.Add(Me.ModificationAnalysis)
        Me.TabControl.Controls.Add(Me.AnnotatedArrayTab)
        Me.TabControl.Controls.Add(Me.IntensitiesCSVTab)
        Me.TabControl.Controls.Add(Me.logTab)
        Me.TabControl.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.TabControl.HotTrack = True
        Me.TabControl.ItemSize = New System.Drawing.Size(92, 18)
        Me.TabControl.Location = New System.Drawing.Point(6, 31)
        Me.TabControl.Multiline = True
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = New System.Drawing.Point(8, 3)
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(1022, 735)
        Me.TabControl.TabIndex = 1
        Me.TabControl.Visible = False
        '
        'AlignmentTab
        '
        Me.AlignmentTab.Controls.Add(Me.AlignmentPictureBox)
        Me.AlignmentTab.Location = New System.Drawing.Point(4, 22)
        Me.AlignmentTab.Name = "AlignmentTab"
        Me.AlignmentTab.Padding = New System.Windows.Forms.Padding(3)
        Me.AlignmentTab.Size = New System.Drawing.Size(1014, 709)
        Me.AlignmentTab.TabIndex = 8
        Me.AlignmentTab.Text = "Spot Alignment"
        Me.AlignmentTab.UseVisualStyleBackColor = True
        '
        'AlignmentPictureBox
        '
        Me.AlignmentPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.AlignmentPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AlignmentPictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.AlignmentPictureBox.Location = New System.Drawing.Point(7, 7)
        Me.AlignmentPictureBox.Name = "AlignmentPictureBox"
        Me.AlignmentPictureBox.Size = New System.Drawing.Size(1000, 416)
        Me.AlignmentPictureBox.TabIndex = 2
        Me.AlignmentPictureBox.TabStop = False
        '
        'spotstatTab
        '
        Me.spotstatTab.Controls.Add(Me.ErrorChart)
        Me.spotstatTab.Controls.Add(Me.ScatterChart)
        Me.spotstatTab.Location = New System.Drawing.Point(4, 22)
        Me.spotstatTab.Name = "spotstatTab"
        Me.spotstatTab.Padding = New System.Windows.Forms.Padding(3)
        Me.spotstatTab.Size = New System.Drawing.Size(1014, 709)
        Me.spotstatTab.TabIndex = 0
        Me.spotstatTab.Text = "Spot Statistics"
        Me.spotstatTab.UseVisualStyleBackColor = True
        '
        'ErrorChart
        '
        ChartArea36.AxisX.MajorGrid.Enabled = False
        ChartArea36.AxisX.MajorTickMark.Enabled = False
        ChartArea36.AxisX.Title = "Error Range"
        ChartArea36.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea36.AxisY.MinorGrid.Enabled = True
        ChartArea36.AxisY.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea36.AxisY.Title = "Number of Peptides"
        ChartArea36.BackHatchStyle = System.Windows.Forms.DataVisualization.Charting.ChartHatchStyle.DarkVertical
        ChartArea36.Name = "ChartArea1"
        ChartArea36.Position.Auto = False
        ChartArea36.Position.Height = 84.0!
        ChartArea36.Position.Width = 90.0!
        ChartArea36.Position.X = 3.0!
        ChartArea36.Position.Y = 13.0!
        Me.ErrorChart.ChartAreas.Add(ChartArea36)
        Legend36.Enabled = False
        Legend36.Name = "Legend1"
        Me.ErrorChart.Legends.Add(Legend36)
        Me.ErrorChart.Location = New System.Drawing.Point(664, 7)
        Me.ErrorChart.Name = "ErrorChart"
        Series36.ChartArea = "ChartArea1"
        Series36.IsXValueIndexed = True
        Series36.Legend = "Legend1"
        Series36.Name = "Series1"
        Me.ErrorChart.Series.Add(Series36)
        Me.ErrorChart.Size = New System.Drawing.Size(341, 695)
        Me.ErrorChart.TabIndex = 5
        Me.ErrorChart.Text = "Chart1"
        Title7.BorderWidth = 0
        Title7.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Title7.Name = "Title"
        Title7.Text = "Spot Error Range"
        Title8.DockingOffset = -2
        Title8.Font = New System.Drawing.Font("Arial", 9.0!)
        Title8.Name = "Subtitle"
        Title8.Text = "This is a subtitle"
        Title9.DockingOffset = -4
        Title9.Font = New System.Drawing.Font("Arial", 9.0!)
        Title9.Name = "Subtitle2"
        Title9.Text = "(Subtitle2)"
        Me.ErrorChart.Titles.Add(Title7)
        Me.ErrorChart.Titles.Add(Title8)
        Me.ErrorChart.Titles.Add(Title9)
        '
        'ScatterChart
        '
        ChartArea37.AxisX.Interval = 0.2
        ChartArea37.AxisX.LineColor = System.Drawing.Color.Empty
        ChartArea37.AxisX.MajorGrid.Interval = 1
        ChartArea37.AxisX.Maximum = 1
        ChartArea37.AxisX.Minimum = 0
        ChartArea37.AxisX.ScaleBreakStyle.Spacing = 0.1
        ChartArea37.AxisX.Title = "Intensity Left"
        ChartArea37.AxisX2.LineColor = System.Drawing.Color.Empty
        ChartArea37.AxisY.Interval = 0.2
        ChartArea37.AxisY.LineColor = System.Drawing.Color.Empty
        ChartArea37.AxisY.MajorGrid.Interval = 1
        ChartArea37.AxisY.Maximum = 1
        ChartArea37.AxisY.Minimum = 0
        ChartArea37.AxisY.Title = "Intensity Right"
        ChartArea37.AxisY2.LineColor = System.Drawing.Color.Empty
        ChartArea37.Name = "ChartArea1"
        ChartArea37.Position.Auto = False
        ChartArea37.Position.Height = 84.0!
        ChartArea37.Position.Width = 94.0!
        ChartArea37.Position.X = 2.0!
        ChartArea37.Position.Y = 13.0!
        ChartArea37.ShadowColor = System.Drawing.Color.Empty
        Me.ScatterChart.ChartAreas.Add(ChartArea37)
        Legend37.Enabled = False
        Legend37.Name = "Legend1"
        Me.ScatterChart.Legends.Add(Legend37)
        Me.ScatterChart.Location = New System.Drawing.Point(7, 7)
        Me.ScatterChart.Name = "ScatterChart"
        Series37.ChartArea = "ChartArea1"
        Series37.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series37.Legend = "Legend1"
        Series37.MarkerSize = 3
        Series37.Name = "Series1"
        Series37.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Double
        Series37.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Double
        Me.ScatterChart.Series.Add(Series37)
        Me.ScatterChart.Size = New System.Drawing.Size(655, 695)
        Me.ScatterChart.TabIndex = 4
        Me.ScatterChart.Text = "Chart3"
        Title10.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Title10.Name = "Title"
        Title10.Text = "Spot Intensities"
        Title11.DockingOffset = -2
        Title11.Font = New System.Drawing.Font("Arial", 9.0!)
        Title11.Name = "Subtitle"
        Title11.Text = "(Subtitle)"
        Title12.DockingOffset = -4
        Title12.Font = New System.Drawing.Font("Arial", 9.0!)
        Title12.Name = "Subtitle2"
        Title12.Text = "(Subtitle2)"
        Me.ScatterChart.Titles.Add(Title10)
        Me.ScatterChart.Titles.Add(Title11)
        Me.ScatterChart.Titles.Add(Title12)
        '
        'backgroundTab
        '
        Me.backgroundTab.Controls.Add(Me.Label4)
        Me.backgroundTab.Controls.Add(Me.Label3)
        Me.backgroundTab.Controls.Add(Me.DownBtn)
        Me.backgroundTab.Controls.Add(Me.UpBtn)
        Me.backgroundTab.Controls.Add(Me.AutoBtn)
        Me.backgroundTab.Controls.Add(Me.UseNewBackgroundButton)
        Me.backgroundTab.Controls.Add(Me.TextBackground)
        Me.backgroundTab.Controls.Add(Me.BackgroundChart)
        Me.backgroundTab.Location = New System.Drawing.Point(4, 22)
        Me.backgroundTab.Name = "backgroundTab"
        Me.backgroundTab.Padding = New System.Windows.Forms.Padding(3)
        Me.backgroundTab.Size = New System.Drawing.Size(1014, 709)
        Me.backgroundTab.TabIndex = 1
        Me.backgroundTab.Text = "Background Setting"
        Me.backgroundTab.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(755, 255)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 14)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Enter Background Level:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(755, 352)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(218, 14)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Click the chart to set the background level."
        '
        'DownBtn
        '
        Me.DownBtn.Location = New System.Drawing.Point(933, 615)
        Me.DownBtn.Margin = New System.Windows.Forms.Padding(2)
        Me.DownBtn.Name = "DownBtn"
        Me.DownBtn.Size = New System.Drawing.Size(76, 44)
        Me.DownBtn.TabIndex = 15
        Me.DownBtn.Text = "Down"
        Me.DownBtn.UseVisualStyleBackColor = True
        Me.DownBtn.Visible = False
        '
        'UpBtn
        '
        Me.UpBtn.Location = New System.Drawing.Point(900, 597)
        Me.UpBtn.Margin = New System.Windows.Forms.Padding(2)
        Me.UpBtn.Name = "UpBtn"
        Me.UpBtn.Size = New System.Drawing.Size(76, 44)
        Me.UpBtn.TabIndex = 14
        Me.UpBtn.Text = "Up"
        Me.UpBtn.UseVisualStyleBackColor = True
        Me.UpBtn.Visible = False
        '
        'AutoBtn
        '
        Me.AutoBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.AutoBtn.Location = New System.Drawing.Point(755, 308)
        Me.AutoBtn.Margin = New System.Windows.Forms.Padding(2)
        Me.AutoBtn.Name = "AutoBtn"
        Me.AutoBtn.Size = New System.Drawing.Size(217, 26)
        Me.AutoBtn.TabIndex = 13
        Me.AutoBtn.Text = "Use Automatic Background Level"
        Me.AutoBtn.UseVisualStyleBackColor = True
        '
        'UseNewBackgroundButton
        '
        Me.UseNewBackgroundButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UseNewBackgroundButton.Location = New System.Drawing.Point(755, 411)
        Me.UseNewBackgroundButton.Margin = New System.Windows.Forms.Padding(2)
        Me.UseNewBackgroundButton.Name = "UseNewBackgroundButton"
        Me.UseNewBackgroundButton.Size = New System.Drawing.Size(216, 26)
        Me.UseNewBackgroundButton.TabIndex = 12
        Me.UseNewBackgroundButton.Text = "Refresh Charts and Data"
        Me.UseNewBackgroundButton.UseVisualStyleBackColor = True
        '
        'TextBackground
        '
        Me.TextBackground.Location = New System.Drawing.Point(755, 272)
        Me.TextBackground.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBackground.Name = "TextBackground"
        Me.TextBackground.Size = New System.Drawing.Size(216, 20)
        Me.TextBackground.TabIndex = 11
        '
        'BackgroundChart
        '
        ChartArea38.AxisX.LabelStyle.Enabled = False
        ChartArea38.AxisX.MajorGrid.Enabled = False
        ChartArea38.AxisX.MajorTickMark.LineColor = System.Drawing.Color.Transparent
        ChartArea38.AxisX.Title = "Peptides"
        ChartArea38.AxisY.Crossing = 0
        ChartArea38.AxisY.MajorGrid.Enabled = False
        ChartArea38.AxisY.Maximum = 1
        ChartArea38.AxisY.Minimum = 0
        ChartArea38.BorderColor = System.Drawing.Color.Silver
        ChartArea38.BorderDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea38.Name = "ChartArea1"
        ChartArea38.Position.Auto = False
        ChartArea38.Position.Height = 84.0!
        ChartArea38.Position.Width = 95.0!
        ChartArea38.Position.X = 2.0!
        ChartArea38.Position.Y = 13.0!
        Me.BackgroundChart.ChartAreas.Add(ChartArea38)
        Legend38.Alignment = System.Drawing.StringAlignment.Far
        Legend38.BorderWidth = 0
        Legend38.DockedToChartArea = "ChartArea1"
        Legend38.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        Legend38.LegendStyle = System.Windows.Forms.DataVisualization.Charting.LegendStyle.Row
        Legend38.Name = "Legend1"
        Me.BackgroundChart.Legends.Add(Legend38)
        Me.BackgroundChart.Location = New System.Drawing.Point(7, 7)
        Me.BackgroundChart.Name = "BackgroundChart"
        Series38.ChartArea = "ChartArea1"
        Series38.Color = System.Drawing.SystemColors.Highlight
        Series38.EmptyPointStyle.MarkerColor = System.Drawing.Color.Red
        Series38.Legend = "Legend1"
        Series38.Name = "Data"
        Series38b.ChartArea = "ChartArea1"
        Series38b.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series38b.Color = System.Drawing.Color.Gold
        Series38b.Legend = "Legend1"
        Series38b.Name = "Background"
        Me.BackgroundChart.Series.Add(Series38)
        Me.BackgroundChart.Series.Add(Series38b)
        Me.BackgroundChart.Size = New System.Drawing.Size(735, 695)
        Me.BackgroundChart.TabIndex = 9
        Me.BackgroundChart.Text = "Chart2"
        Title13.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Title13.Name = "Title"
        Title13.Text = "Background Intensity Setting"
        Title14.DockingOffset = -2
        Title14.Font = New System.Drawing.Font("Arial", 9.0!)
        Title14.Name = "Subtitle"
        Title14.Text = "(Subtitle)"
        Title15.DockingOffset = -4
        Title15.Font = New System.Drawing.Font("Arial", 9.0!)
        Title15.Name = "Subtitle2"
        Title15.Text = "(Subtitle2)"
        Me.BackgroundChart.Titles.Add(Title13)
        Me.BackgroundChart.Titles.Add(Title14)
        Me.BackgroundChart.Titles.Add(Title15)
        '
        'specifTab
        '
        Me.specifTab.Controls.Add(Me.MultiPeptideToBkButton)
        Me.specifTab.Controls.Add(Me.SinglePeptideSpecificityButton)
        Me.specifTab.Controls.Add(Me.MultiPeptideSpecificityButton)
        Me.specifTab.Controls.Add(Me.SpecificityChart)
        Me.specifTab.Location = New System.Drawing.Point(4, 22)
        Me.specifTab.Name = "specifTab"
        Me.specifTab.Size = New System.Drawing.Size(1014, 709)
        Me.specifTab.TabIndex = 2
        Me.specifTab.Text = "Specificity"
        Me.specifTab.UseVisualStyleBackColor = True
        '
        'MultiPeptideToBkButton
        '
        Me.MultiPeptideToBkButton.AutoSize = True
        Me.MultiPeptideToBkButton.Location = New System.Drawing.Point(414, 47)
        Me.MultiPeptideToBkButton.Name = "MultiPeptideToBkButton"
        Me.MultiPeptideToBkButton.Size = New System.Drawing.Size(490, 18)
        Me.MultiPeptideToBkButton.TabIndex = 4
        Me.MultiPeptideToBkButton.TabStop = True
        Me.MultiPeptideToBkButton.Text = "Multiple Peptide to Background (this is hidden from users right now because it is" & _
            " not very useful)"
        Me.MultiPeptideToBkButton.UseVisualStyleBackColor = True
        Me.MultiPeptideToBkButton.Visible = False
        '
        'SinglePeptideSpecificityButton
        '
        Me.SinglePeptideSpecificityButton.AutoSize = True
        Me.SinglePeptideSpecificityButton.Location = New System.Drawing.Point(514, 23)
        Me.SinglePeptideSpecificityButton.Name = "SinglePeptideSpecificityButton"
        Me.SinglePeptideSpecificityButton.Size = New System.Drawing.Size(135, 18)
        Me.SinglePeptideSpecificityButton.TabIndex = 3
        Me.SinglePeptideSpecificityButton.TabStop = True
        Me.SinglePeptideSpecificityButton.Text = "Single Peptide Intensity"
        Me.SinglePeptideSpecificityButton.UseVisualStyleBackColor = True
        '
        'MultiPeptideSpecificityButton
        '
        Me.MultiPeptideSpecificityButton.AutoSize = True
        Me.MultiPeptideSpecificityButton.Location = New System.Drawing.Point(366, 23)
        Me.MultiPeptideSpecificityButton.Name = "MultiPeptideSpecificityButton"
        Me.MultiPeptideSpecificityButton.Size = New System.Drawing.Size(142, 18)
        Me.MultiPeptideSpecificityButton.TabIndex = 2
        Me.MultiPeptideSpecificityButton.TabStop = True
        Me.MultiPeptideSpecificityButton.Text = "Multiple Peptide Average"
        Me.MultiPeptideSpecificityButton.UseVisualStyleBackColor = True
        '
        'SpecificityChart
        '
        ChartArea39.AxisX.IntervalOffsetType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Number
        ChartArea39.AxisX.IsLabelAutoFit = False
        ChartArea39.AxisX.LabelStyle.Angle = -90
        ChartArea39.AxisX.MajorGrid.Enabled = False
        ChartArea39.AxisX.MajorTickMark.Enabled = False
        ChartArea39.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea39.AxisY.MinorGrid.Enabled = True
        ChartArea39.AxisY.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea39.Name = "ChartArea1"
        ChartArea39.Position.Auto = False
        ChartArea39.Position.Height = 85.0!
        ChartArea39.Position.Width = 95.0!
        ChartArea39.Position.X = 2.0!
        ChartArea39.Position.Y = 12.0!
        Me.SpecificityChart.ChartAreas.Add(ChartArea39)
        Legend39.Enabled = False
        Legend39.Name = "Legend1"
        Me.SpecificityChart.Legends.Add(Legend39)
        Me.SpecificityChart.Location = New System.Drawing.Point(7, 57)
        Me.SpecificityChart.Name = "SpecificityChart"
        Series39.ChartArea = "ChartArea1"
        Series39.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Series39.IsVisibleInLegend = False
        Series39.IsXValueIndexed = True
        Series39.LabelAngle = 90
        Series39.Legend = "Legend1"
        Series39.Name = "Series1"
        Me.SpecificityChart.Series.Add(Series39)
        Me.SpecificityChart.Size = New System.Drawing.Size(1000, 645)
        Me.SpecificityChart.TabIndex = 1
        Me.SpecificityChart.Text = "Chart4"
        Title16.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Title16.Name = "Title"
        Title16.Text = "Specificity Analysis"
        Title17.DockingOffset = -2
        Title17.Font = New System.Drawing.Font("Arial", 9.0!)
        Title17.Name = "Subtitle"
        Title17.Text = "(Subtitle)"
        Title18.DockingOffset = -4
        Title18.Font = New System.Drawing.Font("Arial", 9.0!)
        Title18.Name = "Subtitle2"
        Title18.Text = "(Subtitle2)"
        Me.SpecificityChart.Titles.Add(Title16)
        Me.SpecificityChart.Titles.Add(Title17)
        Me.SpecificityChart.Titles.Add(Title18)
        '
        'ReactivityTab
        '
        Me.ReactivityTab.Controls.Add(Me.Label1)
        Me.ReactivityTab.Controls.Add(Me.ModForReactivityBox)
        Me.ReactivityTab.Controls.Add(Me.ReactivityChart)
        Me.ReactivityTab.Location = New System.Drawing.Point(4, 22)
        Me.ReactivityTab.Name = "ReactivityTab"
        Me.ReactivityTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ReactivityTab.Size = New System.Drawing.Size(1014, 709)
        Me.ReactivityTab.TabIndex = 10
        Me.ReactivityTab.Text = "Reactivity"
        Me.ReactivityTab.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(368, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 14)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Select Modification For Scaling:"
        '
        'ModForReactivityBox
        '
        Me.ModForReactivityBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModForReactivityBox.FormattingEnabled = True
        Me.ModForReactivityBox.Location = New System.Drawing.Point(526, 21)
        Me.ModForReactivityBox.Name = "ModForReactivityBox"
        Me.ModForReactivityBox.Size = New System.Drawing.Size(121, 22)
        Me.ModForReactivityBox.TabIndex = 3
        '
        'ReactivityChart
        '
        ChartArea40.AxisX.Interval = 1
        ChartArea40.AxisX.IsLabelAutoFit = False
        ChartArea40.AxisX.LabelAutoFitMinFontSize = 7
        ChartArea40.AxisX.LabelAutoFitStyle = System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont
        ChartArea40.AxisX.LabelStyle.Angle = -90
        ChartArea40.AxisX.LabelStyle.Font = New System.Drawing.Font("Arial", 8.0!)
        ChartArea40.AxisX.MajorGrid.Enabled = False
        ChartArea40.AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea40.AxisX.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea40.AxisY.Interval = 0.2
        ChartArea40.AxisY.IsLabelAutoFit = False
        ChartArea40.AxisY.LabelStyle.Font = New System.Drawing.Font("Arial", 9.0!)
        ChartArea40.AxisY.LabelStyle.Interval = 0
        ChartArea40.AxisY.LabelStyle.IntervalOffset = 0
        ChartArea40.AxisY.LabelStyle.IntervalOffsetType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea40.AxisY.LabelStyle.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea40.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea40.AxisY.Maximum = 1
        ChartArea40.AxisY.Minimum = 0
        ChartArea40.AxisY.MinorGrid.Enabled = True
        ChartArea40.AxisY.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea40.Name = "ChartArea1"
        ChartArea40.Position.Auto = False
        ChartArea40.Position.Height = 85.0!
        ChartArea40.Position.Width = 98.0!
        ChartArea40.Position.Y = 12.0!
        Me.ReactivityChart.ChartAreas.Add(ChartArea40)
        Legend40.Enabled = False
        Legend40.Name = "Legend1"
        Me.ReactivityChart.Legends.Add(Legend40)
        Me.ReactivityChart.Location = New System.Drawing.Point(7, 67)
        Me.ReactivityChart.Name = "ReactivityChart"
        Series40.ChartArea = "ChartArea1"
        Series40.Legend = "Legend1"
        Series40.Name = "Series1"
        Series40.SmartLabelStyle.AllowOutsidePlotArea = System.Windows.Forms.DataVisualization.Charting.LabelOutsidePlotAreaStyle.Yes
        Series40.SmartLabelStyle.Enabled = False
        Me.ReactivityChart.Series.Add(Series40)
        Me.ReactivityChart.Size = New System.Drawing.Size(1000, 635)
        Me.ReactivityChart.TabIndex = 1
        Me.ReactivityChart.Text = "Reactivity Analysis"
        Title19.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Title19.Name = "Title"
        Title19.Text = "Title"
        Title20.DockingOffset = -2
        Title20.Font = New System.Drawing.Font("Arial", 9.0!)
        Title20.Name = "Subtitle"
        Title20.Text = "(Subtitle)"
        Title21.DockingOffset = -4
        Title21.Font = New System.Drawing.Font("Arial", 9.0!)
        Title21.Name = "Subtitle2"
        Title21.Text = "(Subtitle2)"
        Me.ReactivityChart.Titles.Add(Title19)
        Me.ReactivityChart.Titles.Add(Title20)
        Me.ReactivityChart.Titles.Add(Title21)
        '
        'ModificationAnalysis
        '
        Me.ModificationAnalysis.Controls.Add(Me.Label2)
        Me.ModificationAnalysis.Controls.Add(Me.ModForAnalysisBox)
        Me.ModificationAnalysis.Controls.Add(Me.ModificationAnalysisChart)
        Me.ModificationAnalysis.Location = New System.Drawing.Point(4, 22)
        Me.ModificationAnalysis.Name = "ModificationAnalysis"
        Me.ModificationAnalysis.Padding = New System.Windows.Forms.Padding(3)
        Me.ModificationAnalysis.Size = New System.Drawing.Size(1014, 709)
        Me.ModificationAnalysis.TabIndex = 9
        Me.ModificationAnalysis.Text = "Modification Analysis"
        Me.ModificationAnalysis.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(364, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(163, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Select Modification For Analysis:"
        '
        'ModForAnalysisBox
        '
        Me.ModForAnalysisBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModForAnalysisBox.FormattingEnabled = True
        Me.ModForAnalysisBox.Location = New System.Drawing.Point(529, 21)
        Me.ModForAnalysisBox.Name = "ModForAnalysisBox"
        Me.ModForAnalysisBox.Size = New System.Drawing.Size(121, 22)
        Me.ModForAnalysisBox.TabIndex = 1
        '
        'ModificationAnalysisChart
        '
        ChartArea41.AxisX.Interval = 1
        ChartArea41.AxisX.IsLabelAutoFit = False
        ChartArea41.AxisX.LabelAutoFitMinFontSize = 8
        ChartArea41.AxisX.LabelAutoFitStyle = System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.LabelsAngleStep30
        ChartArea41.AxisX.LabelStyle.Font = New System.Drawing.Font("Arial", 9.0!)
        ChartArea41.AxisX.MajorGrid.Enabled = False
        ChartArea41.AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea41.AxisX.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea41.AxisY.Interval = 0.2
        ChartArea41.AxisY.IsLabelAutoFit = False
        ChartArea41.AxisY.LabelStyle.Font = New System.Drawing.Font("Arial", 9.0!)
        ChartArea41.AxisY.LabelStyle.Interval = 0
        ChartArea41.AxisY.LabelStyle.IntervalOffset = 0
        ChartArea41.AxisY.LabelStyle.IntervalOffsetType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea41.AxisY.LabelStyle.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea41.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea41.AxisY.Maximum = 1
        ChartArea41.AxisY.Minimum = 0
        ChartArea41.AxisY.MinorGrid.Enabled = True
        ChartArea41.AxisY.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea41.Name = "ChartArea1"
        ChartArea41.Position.Auto = False
        ChartArea41.Position.Height = 85.0!
        ChartArea41.Position.Width = 98.0!
        ChartArea41.Position.Y = 12.0!
        Me.ModificationAnalysisChart.ChartAreas.Add(ChartArea41)
        Legend41.Enabled = False
        Legend41.Name = "Legend1"
        Me.ModificationAnalysisChart.Legends.Add(Legend41)
        Me.ModificationAnalysisChart.Location = New System.Drawing.Point(7, 67)
        Me.ModificationAnalysisChart.Name = "ModificationAnalysisChart"
        Series41.ChartArea = "ChartArea1"
        Series41.Legend = "Legend1"
        Series41.Name = "Series1"
        Series41.SmartLabelStyle.AllowOutsidePlotArea = System.Windows.Forms.DataVisualization.Charting.LabelOutsidePlotAreaStyle.Yes
        Me.ModificationAnalysisChart.Series.Add(Series41)
        Me.ModificationAnalysisChart.Size = New System.Drawing.Size(1000, 635)
        Me.ModificationAnalysisChart.TabIndex = 0
        Me.ModificationAnalysisChart.Text = "Modification Analysis"
        Title22.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Title22.Name = "Title"
        Title22.Text = "Modification Analysis"
        Title23.DockingOffset = -2
        Title23.Font = New System.Drawing.Font("Arial", 9.0!)
        Title23.Name = "Subtitle"
        Title23.Text = "(Subtitle)"
        Title24.DockingOffset = -4
        Title24.Font = New System.Drawing.Font("Arial", 9.0!)
        Title24.Name = "Subtitle2"
        Title24.Text = "(Subtitle2)"
        Me.ModificationAnalysisChart.Titles.Add(Title22)
        Me.ModificationAnalysisChart.Titles.Add(Title23)
        Me.ModificationAnalysisChart.Titles.Add(Title24)
        '
        'AnnotatedArrayTab
        '
        Me.AnnotatedArrayTab.AutoScroll = True
        Me.AnnotatedArrayTab.Controls.Add(Me.ShowSpecButton)
        Me.AnnotatedArrayTab.Controls.Add(Me.BothChckBox)
        Me.AnnotatedArrayTab.Controls.Add(Me.GridChckBox)
        Me.AnnotatedArrayTab.Controls.Add(Me.ResetBtn)
        Me.AnnotatedArrayTab.Controls.Add(Me.mod2Box)
        Me.AnnotatedArrayTab.Controls.Add(Me.mod1Box)
        Me.AnnotatedArrayTab.Controls.Add(Me.mod3Box)
        Me.AnnotatedArrayTab.Controls.Add(Me.PictureBox1)
        Me.AnnotatedArrayTab.Controls.Add(Me.arrayPict)
        Me.AnnotatedArrayTab.Location = New System.Drawing.Point(4, 22)
        Me.AnnotatedArrayTab.Name = "AnnotatedArrayTab"
        Me.AnnotatedArrayTab.Size = New System.Drawing.Size(1014, 709)
        Me.AnnotatedArrayTab.TabIndex = 3
        Me.AnnotatedArrayTab.Text = "Annotated Array"
        Me.AnnotatedArrayTab.UseVisualStyleBackColor = True
        '
        'ShowSpecButton
        '
        Me.ShowSpecButton.Location = New System.Drawing.Point(322, 501)
        Me.ShowSpecButton.Name = "ShowSpecButton"
        Me.ShowSpecButton.Size = New System.Drawing.Size(139, 32)
        Me.ShowSpecButton.TabIndex = 5
        Me.ShowSpecButton.Text = "Show Most Specific"
        Me.ShowSpecButton.UseVisualStyleBackColor = True
        '
        'BothChckBox
        '
        Me.BothChckBox.AutoSize = True
        Me.BothChckBox.Location = New System.Drawing.Point(322, 468)
        Me.BothChckBox.Name = "BothChckBox"
        Me.BothChckBox.Size = New System.Drawing.Size(144, 18)
        Me.BothChckBox.TabIndex = 4
        Me.BothChckBox.Text = "Map Both Sides of Array"
        Me.BothChckBox.UseVisualStyleBackColor = True
        '
        'GridChckBox
        '
        Me.GridChckBox.AutoSize = True
        Me.GridChckBox.Location = New System.Drawing.Point(322, 439)
        Me.GridChckBox.Name = "GridChckBox"
        Me.GridChckBox.Size = New System.Drawing.Size(134, 18)
        Me.GridChckBox.TabIndex = 3
        Me.GridChckBox.Text = "Show Assigned Spots"
        Me.GridChckBox.UseVisualStyleBackColor = True
        '
        'ResetBtn
        '
        Me.ResetBtn.Location = New System.Drawing.Point(322, 660)
        Me.ResetBtn.Name = "ResetBtn"
        Me.ResetBtn.Size = New System.Drawing.Size(139, 32)
        Me.ResetBtn.TabIndex = 6
        Me.ResetBtn.Text = "Reset"
        Me.ResetBtn.UseVisualStyleBackColor = True
        '
        'mod2Box
        '
        Me.mod2Box.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mod2Box.FormattingEnabled = True
        Me.mod2Box.Location = New System.Drawing.Point(17, 603)
        Me.mod2Box.Name = "mod2Box"
        Me.mod2Box.Size = New System.Drawing.Size(98, 22)
        Me.mod2Box.TabIndex = 1
        '
        'mod1Box
        '
        Me.mod1Box.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mod1Box.FormattingEnabled = True
        Me.mod1Box.Location = New System.Drawing.Point(101, 488)
        Me.mod1Box.Name = "mod1Box"
        Me.mod1Box.Size = New System.Drawing.Size(98, 22)
        Me.mod1Box.TabIndex = 0
        '
        'mod3Box
        '
        Me.mod3Box.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mod3Box.FormattingEnabled = True
        Me.mod3Box.Location = New System.Drawing.Point(185, 603)
        Me.mod3Box.Name = "mod3Box"
        Me.mod3Box.Size = New System.Drawing.Size(98, 22)
        Me.mod3Box.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.RGB
        Me.PictureBox1.Location = New System.Drawing.Point(9, 438)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(283, 254)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 97
        Me.PictureBox1.TabStop = False
        '
        'arrayPict
        '
        Me.arrayPict.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.arrayPict.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.arrayPict.Cursor = System.Windows.Forms.Cursors.Cross
        Me.arrayPict.Location = New System.Drawing.Point(7, 7)
        Me.arrayPict.Name = "arrayPict"
        Me.arrayPict.Size = New System.Drawing.Size(1000, 416)
        Me.arrayPict.TabIndex = 1
        Me.arrayPict.TabStop = False
        '
        'IntensitiesCSVTab
        '
        Me.IntensitiesCSVTab.Controls.Add(Me.Label7)
        Me.IntensitiesCSVTab.Controls.Add(Me.Label6)
        Me.IntensitiesCSVTab.Controls.Add(Me.Label5)
        Me.IntensitiesCSVTab.Controls.Add(Me.RankedModificationsTabTextBox)
        Me.IntensitiesCSVTab.Controls.Add(Me.RankedPeptideTextBox)
        Me.IntensitiesCSVTab.Controls.Add(Me.IntensitiesTextBox)
        Me.IntensitiesCSVTab.Location = New System.Drawing.Point(4, 22)
        Me.IntensitiesCSVTab.Name = "IntensitiesCSVTab"
        Me.IntensitiesCSVTab.Padding = New System.Windows.Forms.Padding(3)
        Me.IntensitiesCSVTab.Size = New System.Drawing.Size(1014, 709)
        Me.IntensitiesCSVTab.TabIndex = 5
        Me.IntensitiesCSVTab.Text = "Raw Data"
        Me.IntensitiesCSVTab.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 477)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 14)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Ranked Modifications:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 242)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 14)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Ranked Peptides:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 14)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Intensities:"
        '
        'RankedModificationsTabTextBox
        '
        Me.RankedModificationsTabTextBox.Location = New System.Drawing.Point(7, 496)
        Me.RankedModificationsTabTextBox.Name = "RankedModificationsTabTextBox"
        Me.RankedModificationsTabTextBox.ReadOnly = True
        Me.RankedModificationsTabTextBox.Size = New System.Drawing.Size(1000, 204)
        Me.RankedModificationsTabTextBox.TabIndex = 2
        Me.RankedModificationsTabTextBox.Text = ""
        '
        'RankedPeptideTextBox
        '
        Me.RankedPeptideTextBox.Location = New System.Drawing.Point(7, 261)
        Me.RankedPeptideTextBox.Name = "RankedPeptideTextBox"
        Me.RankedPeptideTextBox.ReadOnly = True
        Me.RankedPeptideTextBox.Size = New System.Drawing.Size(1000, 204)
        Me.RankedPeptideTextBox.TabIndex = 1
        Me.RankedPeptideTextBox.Text = ""
        '
        'IntensitiesTextBox
        '
        Me.IntensitiesTextBox.Location = New System.Drawing.Point(7, 26)
        Me.IntensitiesTextBox.Name = "IntensitiesTextBox"
        Me.IntensitiesTextBox.ReadOnly = True
        Me.IntensitiesTextBox.Size = New System.Drawing.Size(1000, 204)
        Me.IntensitiesTextBox.TabIndex = 0
        Me.IntensitiesTextBox.Text = ""
        '
        'logTab
        '
        Me.logTab.Controls.Add(Me.Protocol)
        Me.logTab.Location = New System.Drawing.Point(4, 22)
        Me.logTab.Name = "logTab"
        Me.logTab.Size = New System.Drawing.Size(1014, 709)
        Me.logTab.TabIndex = 4
        Me.logTab.Text = "Protocol Log"
        Me.logTab.UseVisualStyleBackColor = True
        '
        'Protocol
        '
        Me.Protocol.Location = New System.Drawing.Point(7, 7)
        Me.Protocol.Name = "Protocol"
        Me.Protocol.ReadOnly = True
        Me.Protocol.Size = New System.Drawing.Size(1000, 695)
        Me.Protocol.TabIndex = 1
        Me.Protocol.Text = ""
        Me.Protocol.WordWrap = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripMenuItem1, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1032, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenSlideToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveAllToolStripMenuItem, Me.SaveItem0AsToolStripMenuItem, Me.SaveItem1AsToolStripMenuItem, Me.SaveItem2AsToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenSlideToolStripMenuItem
        '
        Me.OpenSlideToolStripMenuItem.Name = "OpenSlideToolStripMenuItem"
        Me.OpenSlideToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.OpenSlideToolStripMenuItem.Text = "Open Slide..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(156, 6)
        '
        'SaveAllToolStripMenuItem
        '
        Me.SaveAllToolStripMenuItem.Name = "SaveAllToolStripMenuItem"
        Me.SaveAllToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.SaveAllToolStripMenuItem.Text = "Save All..."
        '
        'SaveItem0AsToolStripMenuItem
        '
        Me.SaveItem0AsToolStripMenuItem.Name = "SaveItem0AsToolStripMenuItem"
        Me.SaveItem0AsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.SaveItem0AsToolStripMenuItem.Text = "Save ITEM0 As..."
        '
        'SaveItem1AsToolStripMenuItem
        '
        Me.SaveItem1AsToolStripMenuItem.Name = "SaveItem1AsToolStripMenuItem"
        Me.SaveItem1AsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.SaveItem1AsToolStripMenuItem.Text = "Save ITEM1 As..."
        '
        'SaveItem2AsToolStripMenuItem
        '
        Me.SaveItem2AsToolStripMenuItem.Name = "SaveItem2AsToolStripMenuItem"
        Me.SaveItem2AsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.SaveItem2AsToolStripMenuItem.Text = "Save ITEM2 As..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(156, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TabAddModification, Me.TabDeleteTab, Me.ToolStripSeparator3})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(39, 20)
        Me.ToolStripMenuItem1.Text = "&Tab"
        Me.ToolStripMenuItem1.Visible = False
        '
        'TabAddModification
        '
        Me.TabAddModification.Name = "TabAddModification"
        Me.TabAddModification.Size = New System.Drawing.Size(213, 22)
        Me.TabAddModification.Text = "&Add Modification Analysis"
        '
        'TabDeleteTab
        '
        Me.TabDeleteTab.Name = "TabDeleteTab"
        Me.TabDeleteTab.Size = New System.Drawing.Size(213, 22)
        Me.TabDeleteTab.Text = "Delete"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(210, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripSeparator4, Me.AboutArrayAnalysisToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.AboutToolStripMenuItem.Text = "&Help"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(184, 22)
        Me.ToolStripMenuItem2.Text = "&Order Arrays..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(181, 6)
        '
        'AboutArrayAnalysisToolStripMenuItem
        '
        Me.AboutArrayAnalysisToolStripMenuItem.Name = "AboutArrayAnalysisToolStripMenuItem"
        Me.AboutArrayAnalysisToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.AboutArrayAnalysisToolStripMenuItem.Text = "&About Array Analysis"
        '
        'NoOutputWarningBox
        '
        Me.NoOutputWarningBox.AutoSize = True
        Me.NoOutputWarningBox.Location = New System.Drawing.Point(12, 35)
        Me.NoOutputWarningBox.Name = "NoOutputWarningBox"
        Me.NoOutputWarningBox.Size = New System.Drawing.Size(477, 13)
        Me.NoOutputWarningBox.TabIndex = 2
        Me.NoOutputWarningBox.Text = "The slide image selection and spot alignment have not been completed. No output da" & _
            "ta is available."
        Me.NoOutputWarningBox.Visible = False
        '
        'AnnotationToolTip
        '
        Me.AnnotationToolTip.AutomaticDelay = 100
        Me.AnnotationToolTip.AutoPopDelay = 5000
        Me.AnnotationToolTip.InitialDelay = 100
        Me.AnnotationToolTip.ReshowDelay = 20
        '
        'resultsFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1032, 772)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.NoOutputWarningBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "resultsFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MODified™ Histone Peptide Array Analysis"
        Me.TabControl.ResumeLayout(False)
        Me.AlignmentTab.ResumeLayout(False)
        CType(Me.AlignmentPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spotstatTab.ResumeLayout(False)
        CType(Me.ErrorChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScatterChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.backgroundTab.ResumeLayout(False)
        Me.backgroundTab.PerformLayout()
        CType(Me.BackgroundChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.specifTab.ResumeLayout(False)
        Me.specifTab.PerformLayout()
        CType(Me.SpecificityChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReactivityTab.ResumeLayout(False)
        Me.ReactivityTab.PerformLayout()
        CType(Me.ReactivityChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ModificationAnalysis.ResumeLayout(False)
        Me.ModificationAnalysis.PerformLayout()
        CType(Me.ModificationAnalysisChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AnnotatedArrayTab.ResumeLayout(False)
        Me.AnnotatedArrayTab.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.arrayPict, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IntensitiesCSVTab.ResumeLayout(False)
        Me.IntensitiesCSVTab.PerformLayout()
        Me.logTab.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
