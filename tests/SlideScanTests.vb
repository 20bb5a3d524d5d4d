Imports System.IO
Imports ARAN_Files

''' <summary>What the slide window does, from the program's start to the analysis.</summary>
Public Class SlideScanTests

    ''' <summary>
    ''' MyApplication's protected OnCreateMainForm is called through reflection. The test checks
    ''' that it makes the default SlideScan instance the main form.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheSlideWindowWithIconCursorAndReferenceMap()
        OnUiThread(Sub()
                       Dim App As New ARAN_Files.My.MyApplication()
                       App.GetType().GetMethod("OnCreateMainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(App, Nothing)
                       Dim Slides As SlideScan = Forms.SlideScan
                       Assert.Same(Slides, App.GetType().GetProperty("MainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(App))

                       Slides.Show()
                       Application.DoEvents()
                       ' Before any slide is open, the picture box does not show the cross cursor.
                       Assert.Equal(32, Slides.Icon.Width)
                       Assert.NotSame(Cursors.Cross, Slides.SlidePic.Cursor)

                       ' The private shape container is painted into a white bitmap through
                       ' OnPaint, so the reference map can be counted pixel by pixel.
                       Dim Map As Control = Field(Of Control)(Slides, "_ShapeContainer1")
                       Using Picture As New Bitmap(Map.Width, Map.Height), g As Graphics = Graphics.FromImage(Picture)
                           g.Clear(Color.White)
                           Raise(Map, "OnPaint", New PaintEventArgs(g, Map.ClientRectangle))
                           Dim Pixels As List(Of Color) = (From x In Enumerable.Range(0, Map.Width) From y In Enumerable.Range(0, Map.Height) Select Picture.GetPixel(x, y)).ToList()
                           ' 384 circles of about 40 dark pixels each, and the crimson row and column labels.
                           Assert.InRange(Pixels.Where(Function(c) c.GetBrightness() < 0.5 AndAlso c.R = c.B).Count(), 384 * 20, 384 * 60)
                           Assert.Contains(Pixels, Function(c) c.R > 150 AndAlso c.G < 60)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub OpenSlideLoadsTheLayoutOnceAndFitsTheImage()
        OnUiThread(Sub()
                       ' Opening the slide loads the 384-peptide layout. It also fills the
                       ' subtitle with the file name without its extension and the notes with the
                       ' image's time. The displayed copy keeps the file's 1000 x 340 size, and
                       ' A1's centre reads dark.
                       Dim Slides As SlideScan = OpenSlide(MakeSlide(NewFolder()))
                       Assert.Equal(384, PeptideArray.peptot)
                       Assert.Equal("slide", Slides.ChartSubtitlesBox.Text)
                       Assert.Contains(Format(Slides.imagetimestamp, "Medium Time"), Slides.ExperimentNotesBox.Text)
                       Assert.Equal("slide - " & Title, Slides.Text)
                       Assert.Equal(New Size(1000, 340), Slides.adjustedmaster_pic.Size)
                       Assert.True(Slides.adjustedmaster_pic.GetPixel(40, 40).GetBrightness() < 0.9)

                       ' The menu's Open Slide, cancelled: the layout is not loaded again.
                       Answer(Press("Cancel"))
                       ' The cancelled open keeps the box at modextot + 1 entries, as after the
                       ' first load, and keeps the subtitle.
                       Slides.StartToolStripMenuItem.PerformClick()
                       Assert.Equal(PeptideArray.modextot + 1, Forms.resultsFrm.mod1Box.Items.Count)
                       Assert.Equal("slide", Slides.ChartSubtitlesBox.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LightSpotsOnDarkIsRememberedAndReadAsBright()
        OnUiThread(Sub()
                       Dim Slides As SlideScan = OpenSlide(MakeSlide(NewFolder(), Inverted:=True))
                       ' The radio choice is written to the stored settings at once, as "True" or
                       ' "False".
                       Slides.LightRadioButton.Checked = True
                       Assert.Equal("True", GetSetting("Array Analysis", "Settings", "ImageIsInverted"))
                       AssignSpots(Slides)
                       Slides.btnExtractInt.PerformClick()
                       ' Peptide 3 carries H3K4me3 alone, the brightest spot of the inverted slide.
                       Assert.Equal(1.0, PeptideArray.inten(3), 6)
                       ' Peptide 1 is drawn at level 0.25, dim on black, so it reads below 0.5.
                       Assert.True(PeptideArray.inten(1) < 0.5)
                       ' Switching back to dark stores "False", so later runs start from
                       ' dark-on-light.
                       Slides.DarkRadioButton.Checked = True
                       Assert.Equal("False", GetSetting("Array Analysis", "Settings", "ImageIsInverted"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub CropFillsTheDisplayWithTheDraggedRegion()
        OnUiThread(Sub()
                       ' A slide squashed to 1000 x 200 is stretched back to 1000 x 340 on the display,
                       ' and the crop follows what is shown.
                       For Each Height As Integer In {340, 200}
                           Dim Slides As SlideScan = OpenSlide(MakeSlide(NewFolder(), Height:=Height))
                           Assert.False(Slides.CropButton.Enabled)
                           ' A 100 x 34 box already has the display's 0.34 ratio, so it is shown ten times larger.
                           Raise(Slides.SlidePic, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 31, 31, 0))
                           Raise(Slides.SlidePic, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 131, 65, 0))
                           Raise(Slides.SlidePic, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 131, 65, 0))
                           Slides.CropButton.PerformClick()
                           ' Spot A1, centred at (40, 40) with radius 6, now covers (90, 90) with radius 60.
                           Assert.True(Slides.adjustedmaster_pic.GetPixel(90, 90).GetBrightness() < 0.9)
                           ' Spot A1 is centred 9 px past the box's corner. Scaled ten times, that
                           ' puts it at (90, 90). Point (90, 145) is 55 px below it, still inside
                           ' radius 60.
                           Assert.True(Slides.adjustedmaster_pic.GetPixel(90, 145).GetBrightness() < 0.9)
                           ' Point (5, 5) maps back to about (31.5, 31.5), which is white
                           ' background.
                           Assert.Equal(1.0, Slides.adjustedmaster_pic.GetPixel(5, 5).GetBrightness(), 3)
                           Assert.False(Slides.CropButton.Enabled)
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReferenceSpotsTakeTheirPlaceFromTheMapAndResetClearsThem()
        OnUiThread(Sub()
                       Dim Slides As SlideScan = OpenSlide(MakeSlide(NewFolder()))
                       Dim Map As Control = Field(Of Control)(Slides, "_ShapeContainer1")
                       Dim ArrayMap As Microsoft.VisualBasic.PowerPacks.Shape = Field(Of Microsoft.VisualBasic.PowerPacks.Shape)(Slides, "_ArrayMap")
                       Dim Origin As Point = ArrayMap.Location
                       ' The cell size is the smaller of the map's width less 12 over 25 and its
                       ' height less 5 over 17, truncated. ClickCell targets a cell's centre after
                       ' a 6 px margin, with each index shifted by one cell.
                       Dim Cell As Integer = CInt(Math.Min(Int((ArrayMap.Size.Width - 12) / 25), Int((ArrayMap.Size.Height - 5) / 17)))
                       Dim ClickCell = Sub(Row As Integer, Column As Integer) Raise(Map, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, Origin.X + 6 + (Column + 1) * Cell + Cell \ 2, Origin.Y + 6 + (Row + 1) * Cell + Cell \ 2, 0))

                       ClickSlide(Slides, 40, 40)
                       Assert.True(Slides.btnAssignLeft.Enabled)
                       Slides.btnAssignLeft.PerformClick()
                       ' Clicking row 1, column 2 sets the boxes to "B" and "3".
                       ClickCell(1, 2)
                       Assert.Equal("B", Slides.cbLY.SelectedItem)
                       Assert.Equal("3", Slides.cbLX.SelectedItem)
                       ' Point (526, 58) is right-hand B3: 490 + 2 × 18 across and 40 + 18 down.
                       ClickSlide(Slides, 526, 58)
                       Slides.btnAssignRight.PerformClick()
                       ClickCell(1, 2)
                       Assert.Equal("B", Slides.cbRY.SelectedItem)
                       Assert.Equal("3", Slides.cbRX.SelectedItem)
                       Assert.True(Slides.btnAssignSpotsVect.Enabled)

                       ' Reset clears all four boxes to no selection and disables laying the grid.
                       Slides.ResetBtn.PerformClick()
                       Assert.Equal(-1, Slides.cbLY.SelectedIndex)
                       Assert.Equal(-1, Slides.cbRX.SelectedIndex)
                       Assert.False(Slides.btnAssignSpotsVect.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AssignSpotsLaysTheGridOverBothHalves()
        OnUiThread(Sub()
                       Dim Slides As SlideScan = OpenSlide(MakeSlide(NewFolder()))
                       AssignSpots(Slides)
                       ' The grid spacing is 18 px from each A1. SpotXL(24) = 40 + 23 × 18 = 454,
                       ' SpotYL(384) = 40 + 15 × 18 = 310, and SpotXR(384) = 490 + 23 × 18 = 904.
                       ' The radius of 9 is half that spacing.
                       Assert.Equal(454.0, Slides.SpotXL(24), 6)
                       Assert.Equal(310.0, Slides.SpotYL(384), 6)
                       Assert.Equal(490.0, Slides.SpotXR(1), 6)
                       Assert.Equal(904.0, Slides.SpotXR(384), 6)
                       Assert.Equal(9.0, Slides.radius, 6)
                       ' The top of right-hand A1's blue circle, radius 9 about (490, 40).
                       Assert.Contains(Enumerable.Range(29, 5), Function(y) Slides.spottedmaster_pic.GetPixel(490, y).B > 200 AndAlso Slides.spottedmaster_pic.GetPixel(490, y).R < 100)
                       Assert.True(Slides.btnExtractInt.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AnalyzeArrayReadsNormalisesAndOpensTheResults()
        OnUiThread(Sub()
                       ' Analysing hides the slide window and shows the results.
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Assert.False(Forms.SlideScan.Visible)
                       Assert.True(Results.Visible)
                       ' The darkest spots (H3K4me3) read 1 and the lightest (level 0.2) read 0.
                       Assert.Equal(1.0, PeptideArray.inten(3), 6)
                       ' Peptide 5 is drawn at level 0.2 + 0 × 0.05, the lightest, so it reads 0.
                       ' The automatic background is applied and also set as the working level.
                       Assert.Equal(0.0, PeptideArray.inten(5), 6)
                       Assert.Equal(PeptideArray.AutomaticBackground(), PeptideArray.background)
                       Assert.Equal(PeptideArray.background, PeptideArray.tempbackground)
                       ' Row 6 is peptide 3, and the table has exactly 384 rows naming an H3 or H4
                       ' peptide.
                       Dim Rows() As String = Results.IntensitiesTextBox.Lines
                       Assert.Equal("Peptide Intensity Data", Rows(0))
                       Assert.StartsWith("3" & Forms.SlideScan.listsep & "A3" & Forms.SlideScan.listsep & "H3 1-20" & Forms.SlideScan.listsep & "H3K4me3", Rows(6))
                       Assert.Equal(384, Rows.Count(Function(r) r.Contains("H3 ") OrElse r.Contains("H4 ")))
                       ' The right reference spot is logged at its slide coordinates.
                       Assert.Contains("Assigned right spot: 490,40", Results.Protocol.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AboutBoxShowsTheProgramsTitleVersionAndDescription()
        OnUiThread(Sub()
                       ' The reply reads the About box's labels while it is modal, then closes it
                       ' with OK. The version must be four dot-separated numbers.
                       Dim About As AboutBox1 = Forms.AboutBox1
                       Dim Shown As String = ""
                       Answer(Sub(Dialog)
                                  Shown = Dialog.Text & "|" & About.LabelProductName.Text & "|" & About.LabelVersion.Text & "|" & About.TextBoxDescription.Text
                                  About.OKButton.PerformClick()
                              End Sub)
                       Forms.SlideScan.AboutArrayAnalysisToolStripMenuItem.PerformClick()
                       Assert.Matches("^About Array Analysis\|Array Analysis\|Version \d+\.\d+\.\d+\.\d+\|.*histone peptide array", Shown)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OrderArraysHandsTheAddressToTheBrowser()
        Dim Folder As String = NewFolder()
        ' A script named xdg-open, first on PATH and made executable with chmod, stands in for the
        ' browser. It appends each address it is given to the "opened" file.
        File.WriteAllText(Path.Combine(Folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Folder & "/opened""" & vbLf)
        Process.Start(New ProcessStartInfo("chmod", "+x " & Path.Combine(Folder, "xdg-open")) With {.UseShellExecute = False}).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
        OnUiThread(Sub()
                       ' The menu item and the link together should hand out two addresses.
                       ' Visited is cleared first so that the link starts unvisited.
                       Forms.SlideScan.ToolStripMenuItem2.PerformClick()
                       Forms.AboutBox1.LinkLabelOrderArray.Links(0).Visited = False
                       Raise(Forms.AboutBox1.LinkLabelOrderArray, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Forms.AboutBox1.LinkLabelOrderArray.Links(0)))
                   End Sub)
        ' The launched scripts run outside this thread, so the test waits a second before reading
        ' their output.
        Threading.Thread.Sleep(1000)
        Dim Opened() As String = File.ReadAllLines(Path.Combine(Folder, "opened"))
        Assert.Equal(2, Opened.Length)
        Assert.All(Opened, Sub(Address) Assert.Contains("/catalog/667/histone-peptide-array", Address))
    End Sub
End Class
