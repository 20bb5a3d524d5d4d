<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SlideScan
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnExtractInt = New System.Windows.Forms.Button()
        Me.SaveSlidePic = New System.Windows.Forms.SaveFileDialog()
        Me.cbLY = New System.Windows.Forms.ComboBox()
        Me.cbLX = New System.Windows.Forms.ComboBox()
        Me.btnAssignLeft = New System.Windows.Forms.Button()
        Me.btnAssignRight = New System.Windows.Forms.Button()
        Me.cbRX = New System.Windows.Forms.ComboBox()
        Me.cbRY = New System.Windows.Forms.ComboBox()
        Me.txtbxResults = New System.Windows.Forms.TextBox()
        Me.btnAssignSpotsVect = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.OpenSlideBtn = New System.Windows.Forms.Button()
        Me.ArrayMap = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ResetBtn = New System.Windows.Forms.Button()
        Me.CropButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.StartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutArrayAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SlidePic = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ExperimentNotesBox = New System.Windows.Forms.TextBox()
        Me.ChartSubtitlesBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DarkRadioButton = New System.Windows.Forms.RadioButton()
        Me.LightRadioButton = New System.Windows.Forms.RadioButton()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SlidePic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "TIF"
        Me.OpenFileDialog1.DereferenceLinks = False
        Me.OpenFileDialog1.Filter = "Image files|*.tif;*.bmp;*.png; *.jpg; *.gif"
        '
        'btnExtractInt
        '
        Me.btnExtractInt.Enabled = False
        Me.btnExtractInt.Location = New System.Drawing.Point(134, 630)
        Me.btnExtractInt.Name = "btnExtractInt"
        Me.btnExtractInt.Size = New System.Drawing.Size(105, 38)
        Me.btnExtractInt.TabIndex = 10
        Me.btnExtractInt.Text = "Analyze Array"
        Me.btnExtractInt.UseVisualStyleBackColor = True
        '
        'SaveSlidePic
        '
        Me.SaveSlidePic.Filter = "TIFF|*.tif|JPG|*.jpg|BMP|*.bmp"
        '
        'cbLY
        '
        Me.cbLY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLY.FormattingEnabled = True
        Me.cbLY.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P"})
        Me.cbLY.Location = New System.Drawing.Point(135, 432)
        Me.cbLY.Name = "cbLY"
        Me.cbLY.Size = New System.Drawing.Size(45, 21)
        Me.cbLY.TabIndex = 4
        '
        'cbLX
        '
        Me.cbLX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLX.FormattingEnabled = True
        Me.cbLX.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbLX.Location = New System.Drawing.Point(195, 432)
        Me.cbLX.Name = "cbLX"
        Me.cbLX.Size = New System.Drawing.Size(45, 21)
        Me.cbLX.TabIndex = 5
        '
        'btnAssignLeft
        '
        Me.btnAssignLeft.Location = New System.Drawing.Point(135, 388)
        Me.btnAssignLeft.Name = "btnAssignLeft"
        Me.btnAssignLeft.Size = New System.Drawing.Size(105, 38)
        Me.btnAssignLeft.TabIndex = 3
        Me.btnAssignLeft.Text = "Assign Left Spot"
        Me.btnAssignLeft.UseVisualStyleBackColor = True
        '
        'btnAssignRight
        '
        Me.btnAssignRight.Location = New System.Drawing.Point(135, 469)
        Me.btnAssignRight.Name = "btnAssignRight"
        Me.btnAssignRight.Size = New System.Drawing.Size(105, 38)
        Me.btnAssignRight.TabIndex = 6
        Me.btnAssignRight.Text = "Assign Right Spot"
        Me.btnAssignRight.UseVisualStyleBackColor = True
        '
        'cbRX
        '
        Me.cbRX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRX.FormattingEnabled = True
        Me.cbRX.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbRX.Location = New System.Drawing.Point(195, 513)
        Me.cbRX.Name = "cbRX"
        Me.cbRX.Size = New System.Drawing.Size(45, 21)
        Me.cbRX.TabIndex = 8
        '
        'cbRY
        '
        Me.cbRY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRY.FormattingEnabled = True
        Me.cbRY.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P"})
        Me.cbRY.Location = New System.Drawing.Point(135, 513)
        Me.cbRY.Name = "cbRY"
        Me.cbRY.Size = New System.Drawing.Size(45, 21)
        Me.cbRY.TabIndex = 7
        '
        'txtbxResults
        '
        Me.txtbxResults.Location = New System.Drawing.Point(984, 615)
        Me.txtbxResults.Multiline = True
        Me.txtbxResults.Name = "txtbxResults"
        Me.txtbxResults.ReadOnly = True
        Me.txtbxResults.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtbxResults.Size = New System.Drawing.Size(79, 284)
        Me.txtbxResults.TabIndex = 2
        Me.txtbxResults.Visible = False
        '
        'btnAssignSpotsVect
        '
        Me.btnAssignSpotsVect.Enabled = False
        Me.btnAssignSpotsVect.Location = New System.Drawing.Point(135, 563)
        Me.btnAssignSpotsVect.Name = "btnAssignSpotsVect"
        Me.btnAssignSpotsVect.Size = New System.Drawing.Size(105, 38)
        Me.btnAssignSpotsVect.TabIndex = 9
        Me.btnAssignSpotsVect.Text = "Assign Spots"
        Me.btnAssignSpotsVect.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(35, 38)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(306, 131)
        Me.RichTextBox1.TabIndex = 4
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        Me.RichTextBox1.WordWrap = False
        '
        'OpenSlideBtn
        '
        Me.OpenSlideBtn.Location = New System.Drawing.Point(13, 388)
        Me.OpenSlideBtn.Name = "OpenSlideBtn"
        Me.OpenSlideBtn.Size = New System.Drawing.Size(105, 38)
        Me.OpenSlideBtn.TabIndex = 0
        Me.OpenSlideBtn.Text = "Open Slide..."
        Me.OpenSlideBtn.UseVisualStyleBackColor = True
        '
        'ArrayMap
        '
        Me.ArrayMap.BorderColor = System.Drawing.Color.Gray
        Me.ArrayMap.Location = New System.Drawing.Point(646, 412)
        Me.ArrayMap.Name = "ArrayMap"
        Me.ArrayMap.Size = New System.Drawing.Size(364, 255)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.ArrayMap})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1025, 684)
        Me.ShapeContainer1.TabIndex = 1
        Me.ShapeContainer1.TabStop = False
        '
        'ResetBtn
        '
        Me.ResetBtn.Location = New System.Drawing.Point(13, 630)
        Me.ResetBtn.Name = "ResetBtn"
        Me.ResetBtn.Size = New System.Drawing.Size(105, 38)
        Me.ResetBtn.TabIndex = 2
        Me.ResetBtn.Text = "Reset"
        Me.ResetBtn.UseVisualStyleBackColor = True
        '
        'CropButton
        '
        Me.CropButton.Location = New System.Drawing.Point(13, 432)
        Me.CropButton.Name = "CropButton"
        Me.CropButton.Size = New System.Drawing.Size(105, 38)
        Me.CropButton.TabIndex = 1
        Me.CropButton.Text = "Crop"
        Me.CropButton.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1025, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'StartToolStripMenuItem
        '
        Me.StartToolStripMenuItem.Name = "StartToolStripMenuItem"
        Me.StartToolStripMenuItem.Size = New System.Drawing.Size(85, 20)
        Me.StartToolStripMenuItem.Text = "&Open Slide..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripSeparator4, Me.AboutArrayAnalysisToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(44, 20)
        Me.ToolStripMenuItem1.Text = "&Help"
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
        'SlidePic
        '
        Me.SlidePic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SlidePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SlidePic.Cursor = System.Windows.Forms.Cursors.Cross
        Me.SlidePic.Location = New System.Drawing.Point(13, 35)
        Me.SlidePic.Name = "SlidePic"
        Me.SlidePic.Size = New System.Drawing.Size(1000, 340)
        Me.SlidePic.TabIndex = 0
        Me.SlidePic.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(643, 391)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Spot Coordinate Reference"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 515)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Experiment Notes"
        '
        'ExperimentNotesBox
        '
        Me.ExperimentNotesBox.Location = New System.Drawing.Point(262, 531)
        Me.ExperimentNotesBox.Name = "ExperimentNotesBox"
        Me.ExperimentNotesBox.Size = New System.Drawing.Size(363, 20)
        Me.ExperimentNotesBox.TabIndex = 16
        '
        'ChartSubtitlesBox
        '
        Me.ChartSubtitlesBox.Location = New System.Drawing.Point(262, 485)
        Me.ChartSubtitlesBox.Name = "ChartSubtitlesBox"
        Me.ChartSubtitlesBox.Size = New System.Drawing.Size(363, 20)
        Me.ChartSubtitlesBox.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(261, 469)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(184, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Original Image Name / Chart Subtitles"
        '
        'DarkRadioButton
        '
        Me.DarkRadioButton.AutoSize = True
        Me.DarkRadioButton.Location = New System.Drawing.Point(262, 389)
        Me.DarkRadioButton.Name = "DarkRadioButton"
        Me.DarkRadioButton.Size = New System.Drawing.Size(180, 17)
        Me.DarkRadioButton.TabIndex = 11
        Me.DarkRadioButton.TabStop = True
        Me.DarkRadioButton.Text = "Dark Spots on Light Background"
        Me.DarkRadioButton.UseVisualStyleBackColor = True
        '
        'LightRadioButton
        '
        Me.LightRadioButton.AutoSize = True
        Me.LightRadioButton.Location = New System.Drawing.Point(262, 411)
        Me.LightRadioButton.Name = "LightRadioButton"
        Me.LightRadioButton.Size = New System.Drawing.Size(180, 17)
        Me.LightRadioButton.TabIndex = 12
        Me.LightRadioButton.TabStop = True
        Me.LightRadioButton.Text = "Light Spots on Dark Background"
        Me.LightRadioButton.UseVisualStyleBackColor = True
        '
        'SlideScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1025, 684)
        Me.Controls.Add(Me.LightRadioButton)
        Me.Controls.Add(Me.DarkRadioButton)
        Me.Controls.Add(Me.ChartSubtitlesBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ExperimentNotesBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ResetBtn)
        Me.Controls.Add(Me.CropButton)
        Me.Controls.Add(Me.btnAssignLeft)
        Me.Controls.Add(Me.cbLY)
        Me.Controls.Add(Me.OpenSlideBtn)
        Me.Controls.Add(Me.cbLX)
        Me.Controls.Add(Me.btnAssignRight)
        Me.Controls.Add(Me.cbRY)
        Me.Controls.Add(Me.cbRX)
        Me.Controls.Add(Me.btnAssignSpotsVect)
        Me.Controls.Add(Me.btnExtractInt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtbxResults)
        Me.Controls.Add(Me.SlidePic)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimizeBox = False
        Me.Name = "SlideScan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MODified™ Histone Peptide Array Analysis"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.SlidePic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SlidePic As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnExtractInt As System.Windows.Forms.Button
    Friend WithEvents SaveSlidePic As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cbLY As System.Windows.Forms.ComboBox
    Friend WithEvents cbLX As System.Windows.Forms.ComboBox
    Friend WithEvents btnAssignLeft As System.Windows.Forms.Button
    Friend WithEvents btnAssignRight As System.Windows.Forms.Button
    Friend WithEvents cbRX As System.Windows.Forms.ComboBox
    Friend WithEvents cbRY As System.Windows.Forms.ComboBox
    Friend WithEvents txtbxResults As System.Windows.Forms.TextBox
    Friend WithEvents btnAssignSpotsVect As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents OpenSlideBtn As System.Windows.Forms.Button
    Friend WithEvents ResetBtn As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents StartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents ArrayMap As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents CropButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ExperimentNotesBox As System.Windows.Forms.TextBox
    Friend WithEvents ChartSubtitlesBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutArrayAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DarkRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LightRadioButton As System.Windows.Forms.RadioButton
End Class
