Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports ARAN_Files

''' <summary>What the results window does, each after the analysis of a made-up slide.</summary>
Public Class ResultsTests

    ''' <summary>
    ''' Flattens a chart series into its Y values, so that a test can sum them or compare them as
    ''' one array.
    ''' </summary>
    Private Shared Function YValues(ByVal TheSeries As Series) As Double()
        Return TheSeries.Points.Select(Function(p) p.YValue).ToArray()
    End Function

    ''' <summary>
    ''' Assert.Same checks that the alignment tab shows the very bitmap the slide window drew its
    ''' grid on, not a copy of it. The scatter chart has one point per peptide, 384 in all. Point
    ''' index 2 is peptide 3, with its left-half intensity as X and its right-half intensity as Y.
    ''' </summary>
    <Fact>
    Public Sub AlignmentAndStatisticsTabsShowTheLaidGridAndBothHalvesIntensities()
        ' Each test runs inside OnUiThread, so that every analysis starts with new default
        ' instances of the forms.
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Assert.Same(Forms.SlideScan.spottedmaster_pic, Results.AlignmentPictureBox.Image)
                       Dim Scatter As Series = Results.ScatterChart.Series(0)
                       Assert.Equal(384, Scatter.Points.Count)
                       Assert.Equal(Forms.SlideScan.SpotIntL(3), Scatter.Points(2).XValue)
                       Assert.Equal(Forms.SlideScan.SpotIntR(3), Scatter.Points(2).YValue)
                       ' Each peptide falls into one error bin, so the bins' counts add up to
                       ' exactly 384. The seventh bin, at index 6, carries the ">50%" label.
                       Assert.Equal(384.0, YValues(Results.ErrorChart.Series(0)).Sum())
                       Assert.Equal(">50%", Results.ErrorChart.Series(0).Points(6).XText)
                   End Sub)
    End Sub

    <Fact>
    Public Sub BackgroundLevelIsSetByClickTypingAutoAndStepsWithinZeroToOne()
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       ' Tab index 2 is the background tab. Its "Data" series plots the raw
                       ' intensities, so point 2 holds peptide 3.
                       Results.TabControl.SelectedIndex = 2
                       Dim Line As Series = Results.BackgroundChart.Series("Background")
                       Assert.Equal(PeptideArray.inten(3), Results.BackgroundChart.Series("Data").Points(2).YValue)

                       ' The level comes from the click's height on the chart. A click halfway
                       ' down gives a level strictly inside 0.05 to 0.95. A click a third of the
                       ' way down, which is higher on screen, gives a higher level. A click at y =
                       ' 2, near the top edge, is clamped to exactly 1.0, and the "Background"
                       ' line moves with it.
                       Raise(Results.BackgroundChart, "OnClick", New MouseEventArgs(MouseButtons.Left, 1, 300, Results.BackgroundChart.Height \ 2, 0))
                       Dim Clicked As Double = PeptideArray.tempbackground
                       Assert.InRange(Clicked, 0.05, 0.95)
                       Raise(Results.BackgroundChart, "OnClick", New MouseEventArgs(MouseButtons.Left, 1, 300, Results.BackgroundChart.Height \ 3, 0))
                       Assert.True(PeptideArray.tempbackground > Clicked, "a higher click sets a higher level")
                       Raise(Results.BackgroundChart, "OnClick", New MouseEventArgs(MouseButtons.Left, 1, 300, 2, 0))
                       Assert.Equal(1.0, PeptideArray.tempbackground)
                       Assert.Equal(1.0, Line.Points(0).YValue)

                       ' Pressing Enter applies typed text to both the level and the drawn line.
                       ' Text that is not a number is refused when the box loses focus: the level
                       ' stays at 0.25 and the box goes back to "0.25".
                       Results.TextBackground.Text = "0.25"
                       Raise(Results.TextBackground, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                       Assert.Equal(0.25, PeptideArray.tempbackground)
                       Assert.Equal(0.25, Line.Points(1).YValue)
                       Results.TextBackground.Text = "level"
                       Raise(Results.TextBackground, "OnLeave", EventArgs.Empty)
                       Assert.Equal(0.25, PeptideArray.tempbackground)
                       Assert.Equal("0.25", Results.TextBackground.Text)

                       ' Auto puts the working level (tempbackground) back to the applied
                       ' background value.
                       Results.AutoBtn.PerformClick()
                       Assert.Equal(PeptideArray.background, PeptideArray.tempbackground)

                       ' Up and Down move the level by 0.01 and clamp it to 0 to 1. From 0.995, Up
                       ' would give 1.005 and is held at 1.0. From 0.005, Down would give -0.005
                       ' and is held at 0.0.
                       PeptideArray.tempbackground = 0.995
                       Raise(Results.UpBtn, "OnClick", EventArgs.Empty)
                       Assert.Equal(1.0, PeptideArray.tempbackground)
                       PeptideArray.tempbackground = 0.005
                       Raise(Results.DownBtn, "OnClick", EventArgs.Empty)
                       Assert.Equal(0.0, PeptideArray.tempbackground)
                       ' One step up from 0 gives 0.01. It is compared to nine decimals because
                       ' the sum is floating point, while the box shows the rounded "0.01".
                       Raise(Results.UpBtn, "OnClick", EventArgs.Empty)
                       Assert.Equal(0.01, PeptideArray.tempbackground, 9)
                       Assert.Equal("0.01", Results.TextBackground.Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The working level only counts once it is applied. Refresh copies tempbackground into
    ''' background and subtracts it from every intensity. Peptide 3, which reads 1.0, becomes 1.0 -
    ''' 0.5 = 0.5. A low peptide such as 1 comes out as 0, not a negative value. The applied level
    ''' is also logged in the protocol.
    ''' </summary>
    <Fact>
    Public Sub RefreshOrTheQuestionOnLeavingTheTabAppliesTheNewLevel()
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Results.TabControl.SelectedIndex = 2
                       PeptideArray.tempbackground = 0.5
                       Results.UseNewBackgroundButton.PerformClick()
                       Assert.Equal(0.5, PeptideArray.background)
                       Assert.Equal(0.5, PeptideArray.intenback(3), 6)
                       Assert.Equal(0.0, PeptideArray.intenback(1))
                       Assert.Contains("Background: 0.5", Results.Protocol.Text)

                       ' An unapplied 0.6 makes leaving the tab ask a modal question. The answer
                       ' is queued before the tab change, because the change blocks until the
                       ' dialog closes. Cancel keeps tab 2 selected.
                       PeptideArray.tempbackground = 0.6
                       Answer(Press("Cancel"))
                       Results.TabControl.SelectedIndex = 3
                       Assert.Equal(2, Results.TabControl.SelectedIndex)
                       ' Yes lets tab 3 open and applies 0.6 first, so peptide 3 becomes 1.0 - 0.6
                       ' = 0.4.
                       Answer(Press("Yes"))
                       Results.TabControl.SelectedIndex = 3
                       Assert.Equal(3, Results.TabControl.SelectedIndex)
                       Assert.Equal(0.6, PeptideArray.background)
                       Assert.Equal(0.4, PeptideArray.intenback(3), 6)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Checked is set to False before True, so that the change event fires even if multi-peptide
    ''' mode was already selected. Setting the same value again raises nothing.
    ''' </summary>
    <Fact>
    Public Sub SpecificityReactivityAndModificationChartsHoldTheSlidesValues()
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Dim Top As Integer = Kind("H3K4me3")
                       Dim Specificity As Series = Results.SpecificityChart.Series(0)
                       Results.MultiPeptideSpecificityButton.Checked = False
                       Results.MultiPeptideSpecificityButton.Checked = True
                       ' In multi-peptide mode H3K4me3 ranks first, with its spec value. In
                       ' single-peptide mode the first bar is peptide 3's corrected intensity, and
                       ' the title names the mode.
                       Assert.Equal("H3K4me3", Specificity.Points(0).XText)
                       Assert.Equal(PeptideArray.spec(Top), Specificity.Points(0).YValue)
                       Results.SinglePeptideSpecificityButton.Checked = True
                       Assert.Contains("(Single Peptide Intensity)", Results.SpecificityChart.Titles(0).Text)
                       Assert.Equal(PeptideArray.intenback(3), Specificity.Points(0).YValue)

                       ' Scaled by kind 4, whose single peptide (A4) is drawn at level 0.4.
                       Results.ModForReactivityBox.SelectedIndex = 4
                       ' Reactivity points are indexed by kind minus one, so point 3 is kind 4
                       ' itself and reads exactly 1. Every other kind is its single peptide's
                       ' corrected intensity divided by kind 4's, capped at 1. The point 13 from
                       ' the end is gold and the last point is green.
                       Dim Reactivity As Series = Results.ReactivityChart.Series(0)
                       Assert.EndsWith("(Scaled)", Results.ReactivityChart.Titles(0).Text)
                       Assert.Equal(1.0, Reactivity.Points(3).YValue, 9)
                       Assert.Equal(Math.Min(1, PeptideArray.intenback(PeptideArray.Singles(Top)) / PeptideArray.intenback(4)), Reactivity.Points(Top - 1).YValue, 9)
                       Assert.Equal(Color.Gold, Reactivity.Points(PeptideArray.modextot - 13).Color)
                       Assert.Equal(Color.Green, Reactivity.Points(PeptideArray.modextot - 1).Color)

                       ' Choosing a kind lists one bar per layout row that carries it, so the
                       ' count matches the layout's rows. The first bar, labelled "*H3K4me3",
                       ' holds peptide 3's corrected value.
                       Results.ModForAnalysisBox.SelectedIndex = Top
                       Dim Carriers As Series = Results.ModificationAnalysisChart.Series(0)
                       Assert.Equal(Layout().Count(Function(Row) Row.Contains("H3K4me3")), Carriers.Points.Count)
                       Assert.Equal("*H3K4me3", Carriers.Points(0).AxisLabel)
                       Assert.Equal(PeptideArray.intenback(3), Carriers.Points(0).YValue)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Each OnUiThread call makes new form instances, so any choice that survives into the next run
    ''' comes from the stored settings.
    ''' </summary>
    <Fact>
    Public Sub ChoicesAreRememberedForTheNextAnalysis()
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Results.ModForReactivityBox.SelectedIndex = 5
                       Results.ModForAnalysisBox.SelectedIndex = 6
                       Results.SinglePeptideSpecificityButton.Checked = True
                       Results.GridChckBox.Checked = True
                       Results.BothChckBox.Checked = True
                   End Sub)
        ' The second run reads back every choice made in the first.
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Assert.Equal(5, Results.ModForReactivityBox.SelectedIndex)
                       Assert.Equal(6, Results.ModForAnalysisBox.SelectedIndex)
                       Assert.True(Results.SinglePeptideSpecificityButton.Checked)
                       Assert.True(Results.GridChckBox.Checked AndAlso Results.BothChckBox.Checked)
                       ' The hidden third mode is reached from the stored setting.
                       SaveSetting("Array Analysis", "Settings", "MultiPeptideSpecificity", "1")
                       ' The boxes are unchecked so that the stored settings, which outlast each
                       ' run, start the later tests from their defaults.
                       Results.GridChckBox.Checked = False
                       Results.BothChckBox.Checked = False
                   End Sub)
        ' With the stored value "1", the third radio button is selected and the chart title
        ' changes to match. Selecting multi-peptide again stores that mode for later runs.
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Assert.True(Results.MultiPeptideToBkButton.Checked)
                       Assert.Contains("(All Matching to Background)", Results.SpecificityChart.Titles(0).Text)
                       Assert.False(Results.GridChckBox.Checked OrElse Results.BothChckBox.Checked)
                       Results.MultiPeptideSpecificityButton.Checked = True
                   End Sub)
    End Sub

    ''' <summary>
    ''' Tab 6 is the annotated array. At reads the colour at a spot centre, taken from the slide's
    ''' grid coordinates.
    ''' </summary>
    <Fact>
    Public Sub AnnotatedArrayColoursTheChosenModificationsAndResets()
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Dim Slides As SlideScan = Forms.SlideScan
                       Results.TabControl.SelectedIndex = 6
                       Results.BothChckBox.Checked = False
                       Dim At = Function(X As Double, Y As Double) CType(Results.arrayPict.Image, Bitmap).GetPixel(CInt(X), CInt(Y)).ToArgb()
                       ' B1 (peptide 25) carries H3R2me2a and H3K4me1; A12 (peptide 12) H3R2me2a alone.
                       Choose(Results.mod1Box, Kind("H3R2me2a"))
                       Choose(Results.mod2Box, Kind("H3K4me1"))
                       Assert.Equal(Color.Yellow.ToArgb(), At(Slides.SpotXL(25), Slides.SpotYL(25)))
                       Assert.Equal(Color.Red.ToArgb(), At(Slides.SpotXL(12), Slides.SpotYL(12)))
                       Assert.NotEqual(Color.Yellow.ToArgb(), At(Slides.SpotXR(25), Slides.SpotYR(25)))
                       ' Checking Both colours the right half too.
                       Results.BothChckBox.Checked = True
                       Assert.Equal(Color.Yellow.ToArgb(), At(Slides.SpotXR(25), Slides.SpotYR(25)))
                       ' With the grid shown, at least one pixel 8 to 11 px above A1's centre is
                       ' no longer white.
                       Results.GridChckBox.Checked = True
                       Assert.Contains(Enumerable.Range(-11, 4), Function(d) At(Slides.SpotXL(1), Slides.SpotYL(1) + d) <> Color.White.ToArgb())

                       ' Reset sets the first box back to index 0 and redraws from the adjusted
                       ' slide. Point (40, 58) is B1's centre: 40 + 18 down from A1.
                       Results.ResetBtn.PerformClick()
                       Assert.Equal(0, Results.mod1Box.SelectedIndex)
                       Assert.Equal(Slides.adjustedmaster_pic.GetPixel(40, 58).ToArgb(), At(Slides.SpotXL(25), Slides.SpotYL(25)))

                       ' Multi-peptide specificity is selected on tab 3 first. ShowSpec then fills
                       ' the boxes in rank order, with box 1 taking modrank(1) and box 3 taking
                       ' modrank(3).
                       Results.TabControl.SelectedIndex = 3
                       Results.MultiPeptideSpecificityButton.Checked = True
                       Results.TabControl.SelectedIndex = 6
                       Results.ShowSpecButton.PerformClick()
                       Assert.Equal(PeptideArray.modextype(PeptideArray.modrank(1)), Results.mod1Box.SelectedItem)
                       Assert.Equal(PeptideArray.modextype(PeptideArray.modrank(3)), Results.mod3Box.SelectedItem)
                       Results.BothChckBox.Checked = False
                       Results.GridChckBox.Checked = False
                   End Sub)
    End Sub

    <Fact>
    Public Sub RawDataAndProtocolTabsHoldTheRankedTablesAndTheLog()
        OnUiThread(Sub()
                       Dim Results As resultsFrm = Analyse(NewFolder())
                       Dim Peptides() As String = Results.RankedPeptideTextBox.Lines.Where(Function(l) l <> "").ToArray()
                       Assert.Equal(385, Peptides.Length)
                       Assert.Contains("H3K4me3", Peptides(1))
                       Assert.StartsWith("1" & Forms.SlideScan.listsep, Peptides(1))
                       ' The kinds table has one header line plus one row per kind, with H3K4me3
                       ' again ranked first.
                       Dim Kinds() As String = Results.RankedModificationsTabTextBox.Lines.Where(Function(l) l <> "").ToArray()
                       Assert.Equal(PeptideArray.modextot + 1, Kinds.Length)
                       Assert.StartsWith("1" & Forms.SlideScan.listsep & "H3K4me3" & Forms.SlideScan.listsep, Kinds(1))
                       ' The protocol logs the loaded image's path, and the background rounded to
                       ' three places.
                       Assert.Contains("Slide image file loaded: " & Forms.SlideScan.imagename, Results.Protocol.Text)
                       Assert.Contains("Background: " & Format(Math.Round(PeptideArray.background, 3), ""), Results.Protocol.Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Save All writes 12 files named after the chosen base plus "_", and logs each one as saved.
    ''' "_data.csv" starts with the intensity table's header. "_fig3.png" is the specificity chart
    ''' at its on-screen size.
    ''' </summary>
    <Fact>
    Public Sub SaveAllWritesTwelveFilesAfterTheOverwriteQuestion()
        OnUiThread(Sub()
                       Dim Folder As String = NewFolder()
                       Dim Results As resultsFrm = Analyse(Folder)
                       Dim BaseName As String = Path.Combine(Folder, "run")
                       Answer(ChooseFile(BaseName))
                       Results.SaveAllToolStripMenuItem.PerformClick()
                       Dim Saved() As String = Directory.GetFiles(Folder, "run_*")
                       Assert.Equal(12, Saved.Length)
                       Assert.Equal(12, Results.Protocol.Lines.Count(Function(l) l.Contains(" saved: " & BaseName & "_")))
                       Assert.Equal("Peptide Intensity Data", File.ReadAllLines(BaseName & "_data.csv")(0))
                       Using Chart As Image = Image.FromFile(BaseName & "_fig3.png")
                           Assert.Equal(Results.SpecificityChart.Size, Chart.Size)
                       End Using

                       ' Again: every file is listed, and Cancel writes nothing.
                       File.WriteAllText(BaseName & "_protocol.txt", "kept")
                       Dim Listed As String = ""
                       ' Both replies are queued before the click. The caption keeps the second
                       ' reply off the file dialog. The first reply keeps the form it found first,
                       ' which is the file dialog.
                       Answer(ChooseFile(BaseName))
                       ' The overwrite dialog lists all 12 existing files, one per line. Cancel
                       ' leaves the earlier "_protocol.txt" as it was.
                       Answer(Sub(Overwrite)
                                  Listed = CType(Overwrite, OverwriteFilesForm).FileListBox.Text
                                  Press("Cancel")(Overwrite)
                              End Sub, "Overwrite Files?")
                       Results.SaveAllToolStripMenuItem.PerformClick()
                       Assert.Equal(12, Listed.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length)
                       Assert.Equal("kept", File.ReadAllText(BaseName & "_protocol.txt"))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Each failed save is answered in two steps: the file dialog, then the warning that carries
    ''' the program's title. The private IsModified flag is read through reflection and stays True.
    ''' </summary>
    <Fact>
    Public Sub SaveAsSavesTheCurrentTabsItemUnderAChosenName()
        OnUiThread(Sub()
                       Dim Folder As String = NewFolder()
                       Dim Results As resultsFrm = Analyse(Folder)
                       ' No file can be made in /proc: the picture, the chart and the table each warn,
                       ' are not logged as saved, and leave the analysis unsaved.
                       For Each Tab As Integer In {0, 1, 7}
                           Results.TabControl.SelectedIndex = Tab
                           Answer(ChooseFile("/proc/unwritable"))
                           Answer(Press("OK"), Title)
                           Results.SaveItem0AsToolStripMenuItem.PerformClick()
                           Assert.DoesNotContain("/proc/unwritable", Results.Protocol.Text)
                           Assert.True(Field(Of Boolean)(Results, "IsModified"))
                       Next
                       ' On tab 1 the first menu item names the error chart and the second is
                       ' hidden. Saving writes the chart at its displayed size.
                       Results.TabControl.SelectedIndex = 1
                       Assert.Equal("Save Spot Intensity Error As...", Results.SaveItem1AsToolStripMenuItem.Text)
                       Assert.False(Results.SaveItem2AsToolStripMenuItem.Visible)
                       Answer(ChooseFile(Path.Combine(Folder, "errors.png")))
                       Results.SaveItem1AsToolStripMenuItem.PerformClick()
                       Using Chart As Image = Image.FromFile(Path.Combine(Folder, "errors.png"))
                           Assert.Equal(Results.ErrorChart.Size, Chart.Size)
                       End Using
                   End Sub)
    End Sub

    ''' <summary>
    ''' Open Slide in the results shows the slide window again and disables the results window until
    ''' a new analysis is finished.
    ''' </summary>
    <Fact>
    Public Sub OpenSlideFromTheResultsBringsBackTheSlideWindowForANewAnalysis()
        OnUiThread(Sub()
                       Dim Folder As String = NewFolder()
                       Dim Results As resultsFrm = Analyse(Folder)
                       Results.OpenSlideToolStripMenuItem.PerformClick()
                       Dim Slides As SlideScan = Forms.SlideScan
                       Assert.True(Slides.Visible)
                       Assert.False(Results.Enabled)

                       ' A copy under a new name shows that the results window's title uses the
                       ' file name without its extension, while the protocol logs the full path.
                       Dim Second As String = Path.Combine(Folder, "second.png")
                       File.Copy(Path.Combine(Folder, "slide.png"), Second)
                       Answer(ChooseFile(Second))
                       Slides.OpenSlideBtn.PerformClick()
                       AssignSpots(Slides)
                       ' Finishing the new analysis enables the results again and hides the slide
                       ' window.
                       Slides.btnExtractInt.PerformClick()
                       Assert.True(Results.Enabled)
                       Assert.False(Slides.Visible)
                       Assert.Equal("second - " & Title, Results.Text)
                       Assert.Contains("Slide image file loaded: " & Second, Results.Protocol.Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Shown alone, the slide window closes and is disposed.
    ''' </summary>
    <Fact>
    Public Sub ClosingAsksToSaveAndEndsWithTheSlideWindow()
        OnUiThread(Sub()
                       Dim Slides As SlideScan = Forms.SlideScan
                       Slides.Show()
                       Slides.Close()
                       Assert.True(Slides.IsDisposed)
                   End Sub)
        ' After an analysis the slide window is hidden, and closing it is refused, so the instance
        ' stays alive.
        OnUiThread(Sub()
                       Dim Folder As String = NewFolder()
                       Dim Results As resultsFrm = Analyse(Folder)
                       ' Closing the hidden slide window brings the results back instead.
                       Forms.SlideScan.Close()
                       Assert.False(Forms.SlideScan.IsDisposed)

                       ' Closing the results asks to save. Cancel keeps the window open. Yes
                       ' followed by a cancelled name dialog also keeps it open.
                       Answer(Press("Cancel"))
                       Results.Close()
                       Assert.True(Results.Visible)
                       Answer(Press("Yes"))
                       Answer(Press("Cancel"), "Save Analysis Files With Name...")
                       Results.Close()
                       Assert.True(Results.Visible)
                       ' Yes with a name writes the 12 files and then closes and disposes both
                       ' windows.
                       Answer(Press("Yes"))
                       Answer(ChooseFile(Path.Combine(Folder, "final")), "Save Analysis Files With Name...")
                       ' The reference is taken before closing, because reading Forms.SlideScan
                       ' after disposal would create a new default instance.
                       Dim Slides As SlideScan = Forms.SlideScan
                       Results.Close()
                       Assert.Equal(12, Directory.GetFiles(Folder, "final_*").Length)
                       Assert.True(Results.IsDisposed)
                       Assert.True(Slides.IsDisposed)
                   End Sub)
    End Sub
End Class
