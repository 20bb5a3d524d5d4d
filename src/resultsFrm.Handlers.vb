' Handlers for the results form, covering the specificity chart, the pending background level,
' file saving, the menus, tab changes and the annotation and chart option controls. Background
' edits change only PeptideArray.tempbackground, and CreateBackgroundChart redraws after each one;
' the value moves into PeptideArray.background only through UseNewBackground. Saving goes through
' TabsInfo, which holds three entries per tab (index = tab * 3 + item), and each Save method
' appends the FileSuffix of its own entry. The Write helpers log each saved file in the Protocol
' box and clear IsModified. FormClosing asks about saving only while IsModified is set.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class resultsFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the top ten modifications under the current SpecificityChartMode, using ranks 1 to 10
    ''' of the matching ranking array. Each mode pairs its own ranking with its own value array; the
    ''' single-peptide mode looks up intensities through Singles.
    ''' </summary>
    Private Sub CreateSpecificityChart()
        Cursor.Current = Cursors.WaitCursor
        ' The flag is set and CreateRankOutput runs before any modrank, modrankbk or modranksingle
        ' entry is read below.
        PeptideArray.data_loaded = True
        PeptideArray.CreateRankOutput()
        Dim fnt As New Font("Arial", 11, FontStyle.Bold)
        Dim fnt1 As New Font("Arial", 10, FontStyle.Regular)
        ' Ten slots (0 to 9), matching the ten ranks read in each loop; rank ix + 1 fills slot ix.
        Dim Y(9) As Double
        Dim modes(9) As String

        SpecificityChart.Titles.Item(0).Text = "Specificity Analysis"
        If SpecificityChartMode = SpecificityChartModeEnum.MULTIPEP Then
            SpecificityChart.Titles.Item(0).Text += " (Multiple Peptide Average)"
            SpecificityChart.ChartAreas(0).AxisY.Title = "Specificity Factor"
            For ix = 0 To 9
                modes(ix) = PeptideArray.modextype(PeptideArray.modrank(ix + 1))
                Y(ix) = PeptideArray.spec(PeptideArray.modrank(ix + 1))
            Next
        ElseIf SpecificityChartMode = SpecificityChartModeEnum.MULTIPEPBK Then
            SpecificityChart.Titles.Item(0).Text += " (All Matching to Background)"
            SpecificityChart.ChartAreas(0).AxisY.Title = "Average Intensity"
            For ix = 0 To 9
                modes(ix) = PeptideArray.modextype(PeptideArray.modrankbk(ix + 1))
                Y(ix) = PeptideArray.spec2(PeptideArray.modrankbk(ix + 1))
            Next
        Else
            SpecificityChart.Titles.Item(0).Text += " (Single Peptide Intensity)"
            SpecificityChart.ChartAreas(0).AxisY.Title = "Single Peptide Intensity"

            For ix = 0 To 9
                modes(ix) = PeptideArray.modextype(PeptideArray.modranksingle(ix + 1))
                ' The rank gives a modification index, Singles maps that to a peptide, and
                ' intenback gives that peptide's intensity.
                Y(ix) = PeptideArray.intenback(PeptideArray.Singles(PeptideArray.modranksingle(ix + 1)))
            Next
        End If

        SpecificityChart.Titles.Item(1).Text = SlideScan.ChartSubtitlesBox.Text
        SpecificityChart.Titles.Item(2).Text = SlideScan.ExperimentNotesBox.Text

        ' With indexed X values the string labels are placed in array order, one per position, so
        ' rank 1 comes first.
        SpecificityChart.Series(0).IsXValueIndexed = True
        SpecificityChart.Series(0).Points.DataBindXY(modes, Y)

        SpecificityChart.ChartAreas(0).AxisX.Title = "Modification"
        ' An interval of 1 on both the grid and the labels gives each of the ten modifications its
        ' own labelled tick; the -90 angle keeps the long names from overlapping.
        SpecificityChart.ChartAreas(0).AxisX.MajorGrid.Interval = 1
        SpecificityChart.ChartAreas(0).AxisX.LabelStyle.Angle = -90
        SpecificityChart.ChartAreas(0).AxisX.Interval = 1
        SpecificityChart.ChartAreas(0).AxisX.TitleFont = fnt
        SpecificityChart.ChartAreas(0).AxisY.TitleFont = fnt
        SpecificityChart.ChartAreas(0).AxisX.LabelStyle.Font = fnt1


        SpecificityChart.Update()
    End Sub

    ''' <summary>
    ''' Makes the pending level the one in use, then refreshes every view through
    ''' RealUpdateFormData.
    ''' </summary>
    Private Sub UseNewBackground()
        PeptideArray.background = PeptideArray.tempbackground
        RealUpdateFormData()
    End Sub

    Private Sub UseNewBackgroundButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseNewBackgroundButton.Click
        UseNewBackground()
    End Sub

    Private Sub AutoBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoBtn.Click
        ' Replaces the pending level with the computed one and shows it; nothing changes in use
        ' until UseNewBackground.
        PeptideArray.tempbackground = PeptideArray.AutomaticBackground()
        CreateBackgroundChart()
    End Sub

    Private Sub BackgroundChart_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackgroundChart.Click
        ' The level is read off the y axis at the height clicked, kept within the axis' 0 to 1.
        PeptideArray.tempbackground = Math.Max(0, Math.Min(1, BackgroundChart.ChartAreas(0).AxisY.PixelPositionToValue(e.Y)))
        CreateBackgroundChart()
    End Sub

    Private Sub UpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpBtn.Click
        ' Steps by 0.01 and stops at 1; for example 0.995 becomes 1, not 1.005.
        PeptideArray.tempbackground = Math.Min(1, PeptideArray.tempbackground + 0.01)
        CreateBackgroundChart()
    End Sub

    Private Sub DownBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownBtn.Click
        ' Steps down by 0.01 and stops at 0, so 0.004 becomes 0.
        PeptideArray.tempbackground = Math.Max(0, PeptideArray.tempbackground - 0.01)
        CreateBackgroundChart()
    End Sub

    Private Sub TextBackground_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBackground.Leave
        ' Text that is not a number leaves the level as it was; the redraw shows that level again.
        If IsNumeric(TextBackground.Text) Then PeptideArray.tempbackground = CDbl(TextBackground.Text)
        CreateBackgroundChart()
    End Sub

    Private Sub TextBackground_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBackground.KeyDown
        ' Enter goes through the Leave handler, so pressing Enter and leaving the box parse and
        ' redraw the same way.
        If e.KeyCode = Keys.Enter Then TextBackground_Leave(sender, e)
    End Sub

    Private Sub resultsFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim DialogResult As System.Windows.Forms.DialogResult
        Dim SaveAllFileName As String
        ' Closing goes ahead without a prompt when nothing has changed since the last save.
        If IsModified Then
            DialogResult = MessageBox.Show("Do you want to save the array analysis?", "MODified™ Histone Peptide Array Analysis", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)

            ' Yes saves before closing. A Nothing name means the save dialog or the overwrite
            ' prompt was cancelled, so the form stays open. No falls through and closes without
            ' saving.
            If DialogResult = MsgBoxResult.Yes Then
                SaveAllFileName = GetSaveAllFileName()
                If SaveAllFileName Is Nothing Then
                    e.Cancel = True
                    Exit Sub
                Else
                    SaveAll(SaveAllFileName)
                End If

            ElseIf DialogResult = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Runs only when closing goes ahead; every cancelled path above leaves through Exit Sub
        ' first.
        SlideScan.UsingAsDialog = False
        SlideScan.Close()

    End Sub

    ''' <summary>
    ''' Asks for a base name, then lists every file SaveAll would overwrite, one per TabsInfo entry
    ''' that has a FileSuffix. The name is returned only if no such file exists or the user accepts
    ''' the list with OK.
    ''' </summary>
    Private Function GetSaveAllFileName() As String
        Dim TempFileName As String = GetSaveFileName(SlideScan.imagenm, "", "All Files (*.*)|*.*", "Save Analysis Files With Name...")
        If TempFileName Is Nothing Then
            Return Nothing
        Else
            ' The Using block disposes the overwrite form on both return paths.
            Using OverwriteMsg As New OverwriteFilesForm
                Dim NumFilesToWrite As Integer = 0
                For Each TabInfoItem As TabInfoStructure In TabsInfo
                    ' Entries with no suffix produce no file in SaveAll, so they are not checked.
                    If Not TabInfoItem.FileSuffix Is Nothing Then
                        Dim NextFileName As String = TempFileName & TabInfoItem.FileSuffix
                        If My.Computer.FileSystem.FileExists(NextFileName) Then
                            NumFilesToWrite += 1
                            OverwriteMsg.FileListBox.Text &= NextFileName & vbCrLf
                        End If
                    End If
                Next
                ' With no existing files the prompt is never shown and the name is returned
                ' directly.
                If NumFilesToWrite > 0 Then
                    If OverwriteMsg.ShowDialog <> Windows.Forms.DialogResult.OK Then
                        Return Nothing
                    End If
                End If
            End Using
            Return TempFileName
        End If
    End Function

    ''' <summary>
    ''' Returns the chosen path, or Nothing when the dialog is cancelled.
    ''' </summary>
    Private Function GetSaveFileName(ByVal Name As String, ByVal Extension As String, ByVal Filter As String, ByVal Title As String) As String

        Dim FileDialog As New SaveFileDialog
        FileDialog.Title = Title
        ' An empty Extension (as passed by GetSaveAllFileName) means no default extension is
        ' added.
        FileDialog.AddExtension = True
        FileDialog.CheckPathExists = True
        FileDialog.FileName = Name
        FileDialog.DefaultExt = Extension
        FileDialog.Filter = Filter

        If FileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return FileDialog.FileName
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Writes every output under one base name with its TabsInfo suffix, for example base &amp;
    ''' TabsInfo(3).FileSuffix for the scatter chart. A failed write shows its message and the
    ''' remaining files are still attempted.
    ''' </summary>
    Public Sub SaveAll(ByVal PathAndBaseName As String)
        Cursor.Current = Cursors.WaitCursor
        SaveAlignmentPicture(PathAndBaseName, True)
        SaveScatterChart(PathAndBaseName, True)
        SaveErrorChart(PathAndBaseName, True)
        SaveBackgroundLevelChart(PathAndBaseName, True)
        SaveSpecificityChart(PathAndBaseName, True)
        SaveAnnotationPic(PathAndBaseName, True)
        SaveReactivityChart(PathAndBaseName, True)
        SaveModAnalysisChart(PathAndBaseName, True)
        SaveIntensitiesCSV(PathAndBaseName, True)
        SaveRankedCSV(PathAndBaseName, True)
        SaveRankedModsCSV(PathAndBaseName, True)
        ' The protocol is written last, so its file includes the log lines of the eleven saves
        ' above but not the line for itself, which is appended after the write.
        SaveProtocol(PathAndBaseName, True)
        ' Cleared here whatever the outcome of each write, so the close prompt does not appear
        ' after a Save All.
        IsModified = False
    End Sub


    ''' <summary>
    ''' Maps a TabsInfo index to its writer. Every writer is called with False because the name from
    ''' the save dialog already starts with the suffix. A Nothing name does nothing.
    ''' </summary>
    Private Sub CallSaveFunction(ByVal TabInfoIndex As Integer, ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If PathAndBaseName Is Nothing Then
            Exit Sub
        End If
        Select Case TabInfoIndex
            Case 0
                SaveAlignmentPicture(PathAndBaseName, False)
            Case 3
                SaveScatterChart(PathAndBaseName, False)
            Case 4
                SaveErrorChart(PathAndBaseName, False)
            Case 6
                SaveBackgroundLevelChart(PathAndBaseName, False)
            Case 9
                SaveSpecificityChart(PathAndBaseName, False)
            Case 12
                SaveReactivityChart(PathAndBaseName, False)
            Case 15
                SaveModAnalysisChart(PathAndBaseName, False)
            Case 18
                SaveAnnotationPic(PathAndBaseName, False)
            Case 21
                SaveIntensitiesCSV(PathAndBaseName, False)
            Case 22
                SaveRankedCSV(PathAndBaseName, False)
            Case 23
                SaveRankedModsCSV(PathAndBaseName, False)
            Case 24
                SaveProtocol(PathAndBaseName, False)
            ' These indices, and any index not listed (7, 8, 10, 11), write nothing.
            Case 1
            Case 2
            Case 5
            Case 13
            Case 14
            Case 16
            Case 17
            Case 19
            Case 20
        End Select
    End Sub

    ''' <summary>
    ''' Finds the TabsInfo entry from the selected tab and the menu item offset, for example tab 3
    ''' with item 0 gives 3 * 3 + 0 = 9, the specificity chart. It then offers that entry's suffix,
    ''' extension, filter and prompt in the save dialog.
    ''' </summary>
    Private Sub SaveCurrentTabItem(ByVal PathAndBaseName As String, ByVal ItemOffset As Integer)
        Dim CurrentIndex As Integer = TabControl.SelectedIndex
        Dim TabInfoIndex As Integer = CurrentIndex * 3 + ItemOffset
        Dim TheFileName As String
        TheFileName = GetSaveFileName(PathAndBaseName & TabsInfo(TabInfoIndex).FileSuffix, TabsInfo(TabInfoIndex).FileExtension, TabsInfo(TabInfoIndex).FileFilter, TabsInfo(TabInfoIndex).SaveAsPrompt)
        If TheFileName Is Nothing Then
            Exit Sub
        End If
        CallSaveFunction(TabInfoIndex, TheFileName, False)
    End Sub

    Private Sub ShowFileWriteError(ByVal FileName As String)
        Dim MessageString As String = FileName & vbCrLf & _
            "The file cannot be written. It may be open in another program or it may be write protected or belong to another user."
        MessageBox.Show(MessageString, "MODified™ Histone Peptide Array Analysis", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    ''' <summary>
    ''' Charts are always written as PNG, whatever extension the name has. A failed write shows a
    ''' message instead of stopping the caller, and is neither logged nor counted as saved.
    ''' </summary>
    Private Sub WriteChartFile(ByRef TheChart As Chart, ByVal FileName As String)
        Cursor.Current = Cursors.WaitCursor
        Try
            TheChart.SaveImage(FileName, System.Drawing.Imaging.ImageFormat.Png)
        Catch ex As Exception
            ShowFileWriteError(FileName)
            Exit Sub
        End Try
        Protocol.Text &= "Picture saved: " & FileName & vbCrLf
        IsModified = False
    End Sub

    ''' <summary>
    ''' Like WriteChartFile but for a bitmap: always PNG, and a failed save shows the message and
    ''' logs nothing.
    ''' </summary>
    Private Sub WriteImageFile(ByRef TheImage As Image, ByVal FileName As String)
        Cursor.Current = Cursors.WaitCursor
        Try
            TheImage.Save(FileName, System.Drawing.Imaging.ImageFormat.Png)
        Catch ex As Exception
            ShowFileWriteError(FileName)
            Exit Sub
        End Try
        Protocol.Text &= "Picture saved: " & FileName & vbCrLf
        IsModified = False
    End Sub


    ''' <summary>
    ''' The False argument replaces any existing file rather than appending to it. Only the text is
    ''' written, without rich-text formatting.
    ''' </summary>
    Private Sub WriteTextFile(ByRef TheRichTextBox As RichTextBox, ByVal FileName As String)
        Cursor.Current = Cursors.WaitCursor
        Try
            My.Computer.FileSystem.WriteAllText(FileName, TheRichTextBox.Text, False)
        Catch ex As Exception
            ShowFileWriteError(FileName)
            Exit Sub
        End Try
        Protocol.Text = Protocol.Text & "Output saved: " & FileName & vbCrLf
        IsModified = False
    End Sub

    ''' <summary>
    ''' Each Save method below appends the suffix of its own TabsInfo index, which matches the case
    ''' for it in CallSaveFunction, so both save paths produce the same file names.
    ''' </summary>
    Public Sub SaveAlignmentPicture(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(0).FileSuffix
        End If
        WriteImageFile(AlignmentPictureBox.Image, PathAndBaseName)
    End Sub

    Public Sub SaveScatterChart(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(3).FileSuffix
        End If
        WriteChartFile(ScatterChart, PathAndBaseName)
    End Sub

    Public Sub SaveErrorChart(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(4).FileSuffix
        End If
        WriteChartFile(ErrorChart, PathAndBaseName)
    End Sub

    Public Sub SaveBackgroundLevelChart(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(6).FileSuffix
        End If
        WriteChartFile(BackgroundChart, PathAndBaseName)
    End Sub

    Public Sub SaveSpecificityChart(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(9).FileSuffix
        End If
        WriteChartFile(SpecificityChart, PathAndBaseName)
    End Sub

    Public Sub SaveModAnalysisChart(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(15).FileSuffix
        End If
        WriteChartFile(ModificationAnalysisChart, PathAndBaseName)
    End Sub

    Public Sub SaveReactivityChart(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(12).FileSuffix
        End If
        WriteChartFile(ReactivityChart, PathAndBaseName)
    End Sub

    ''' <summary>
    ''' Index 18 writes the annotated array picture from arrayPict, not a chart.
    ''' </summary>
    Public Sub SaveAnnotationPic(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(18).FileSuffix
        End If
        WriteImageFile(arrayPict.Image, PathAndBaseName)
    End Sub

    Public Sub SaveIntensitiesCSV(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(21).FileSuffix
        End If
        WriteTextFile(IntensitiesTextBox, PathAndBaseName)
    End Sub

    Public Sub SaveRankedCSV(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(22).FileSuffix
        End If
        WriteTextFile(RankedPeptideTextBox, PathAndBaseName)
    End Sub
    Public Sub SaveRankedModsCSV(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(23).FileSuffix
        End If
        WriteTextFile(RankedModificationsTabTextBox, PathAndBaseName)
    End Sub

    ''' <summary>
    ''' Writes the log that the Write helpers append to, so it holds the saves made so far.
    ''' </summary>
    Public Sub SaveProtocol(ByVal PathAndBaseName As String, ByVal AddSuffix As Boolean)
        If AddSuffix Then
            PathAndBaseName &= TabsInfo(24).FileSuffix
        End If
        WriteTextFile(Protocol, PathAndBaseName)
    End Sub
#Region "Menu Handlers"

    ''' <summary>
    ''' A cancelled dialog or a refused overwrite returns Nothing and nothing is written.
    ''' </summary>
    Private Sub SaveAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAllToolStripMenuItem.Click
        Dim SaveFileName As String
        SaveFileName = GetSaveAllFileName()
        If SaveFileName Is Nothing Then
            Exit Sub
        Else
            SaveAll(SaveFileName)
        End If
    End Sub

    Private Sub OpenSlideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenSlideToolStripMenuItem.Click
        ' This form stays disabled while SlideScan is in use; FormActivated sends activation back
        ' to SlideScan until then.
        Me.Enabled = False
        SlideScan.Visible = True
        SlideScan.Show()
        SlideScan.Activate()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' SlideScan is closed first; Me.Close then runs FormClosing, which may still ask about
        ' saving.
        SlideScan.Close()
        Me.Close()
    End Sub

    Private Sub AboutArrayAnalysisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutArrayAnalysisToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub
    ''' <summary>
    ''' The three Save Item handlers differ only in the item offset (0, 1 or 2) added to the tab's
    ''' base index.
    ''' </summary>
    Private Sub SaveItem0AsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveItem0AsToolStripMenuItem.Click
        SaveCurrentTabItem(SlideScan.imagenm, 0)
    End Sub

    Private Sub SaveItem1AsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveItem1AsToolStripMenuItem.Click
        SaveCurrentTabItem(SlideScan.imagenm, 1)
    End Sub

    Private Sub SaveItem2AsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveItem2AsToolStripMenuItem.Click
        SaveCurrentTabItem(SlideScan.imagenm, 2)
    End Sub
    ''' <summary>
    ''' Sets the three Save As menu captions from the selected tab's three TabsInfo entries. Item 0
    ''' is always shown; items 1 and 2 are hidden when their entry has no SaveAsPrompt.
    ''' </summary>
    Private Sub SetSaveMenuText()
        Dim CurrentIndex As Integer = TabControl.SelectedIndex
        Dim index As Integer = CurrentIndex * 3
        SaveItem0AsToolStripMenuItem.Text = TabsInfo(index).SaveAsPrompt

        If Not TabsInfo(index + 1).SaveAsPrompt Is Nothing Then
            SaveItem1AsToolStripMenuItem.Text = TabsInfo(index + 1).SaveAsPrompt
            SaveItem1AsToolStripMenuItem.Visible = True
        Else
            SaveItem1AsToolStripMenuItem.Visible = False
        End If
        If Not TabsInfo(index + 2).SaveAsPrompt Is Nothing Then
            SaveItem2AsToolStripMenuItem.Text = TabsInfo(index + 2).SaveAsPrompt
            SaveItem2AsToolStripMenuItem.Visible = True
        Else
            SaveItem2AsToolStripMenuItem.Visible = False
        End If
    End Sub

    Private Sub SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        SetSaveMenuText()
    End Sub

    Private Sub FormActivated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' While disabled, activating this form brings SlideScan forward instead.
        If Not Me.Enabled Then
            SlideScan.Visible = True
            SlideScan.Show()
            SlideScan.Activate()
        End If
    End Sub

    Private Sub TabControl_Deselecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl.Deselecting
        Dim DialogResult As System.Windows.Forms.DialogResult
        ' Page 2 is the background tab (its entries start at TabsInfo 6, the background chart). A
        ' pending level that differs from the applied one must be applied, dropped or kept before
        ' leaving.
        If e.TabPageIndex = 2 Then
            If PeptideArray.background <> PeptideArray.tempbackground Then
                DialogResult = MessageBox.Show("The background value has changed. Do you want to refresh all of the data using the new background value?", "MODified™ Histone Peptide Array Analysis", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                If DialogResult = MsgBoxResult.Yes Then
                    UseNewBackground()
                ElseIf DialogResult = MsgBoxResult.No Then
                    ' No keeps the old level in use; the chart is redrawn and the pending level
                    ' stays as it was. Cancel keeps the user on the background tab.
                    CreateBackgroundChart()
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
#End Region

    Private Function FindInCB(ByVal obj As ComboBox, ByVal TextToFind As String) As Integer
        ' IndexOf returns -1 when the text is not an item, and each caller then leaves that box
        ' unchanged.
        Return obj.Items.IndexOf(TextToFind)

    End Function
    ''' <summary>
    ''' Loads the top three modifications (ranks 1, 2 and 3) of the ranking that matches the current
    ''' chart mode into the three boxes and redraws the annotated image.
    ''' </summary>
    Private Sub ShowSpecButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowSpecButton.Click
        Dim cbindex As Integer

        If SpecificityChartMode = SpecificityChartModeEnum.MULTIPEP Then
            cbindex = FindInCB(mod1Box, PeptideArray.modextype(PeptideArray.modrank(1)))
            If cbindex >= 0 Then mod1Box.SelectedIndex = cbindex
            cbindex = FindInCB(mod2Box, PeptideArray.modextype(PeptideArray.modrank(2)))
            If cbindex >= 0 Then mod2Box.SelectedIndex = cbindex
            cbindex = FindInCB(mod3Box, PeptideArray.modextype(PeptideArray.modrank(3)))
            If cbindex >= 0 Then mod3Box.SelectedIndex = cbindex
        ElseIf SpecificityChartMode = SpecificityChartModeEnum.MULTIPEPBK Then
            cbindex = FindInCB(mod1Box, PeptideArray.modextype(PeptideArray.modrankbk(1)))
            If cbindex >= 0 Then mod1Box.SelectedIndex = cbindex
            cbindex = FindInCB(mod2Box, PeptideArray.modextype(PeptideArray.modrankbk(2)))
            If cbindex >= 0 Then mod2Box.SelectedIndex = cbindex
            cbindex = FindInCB(mod3Box, PeptideArray.modextype(PeptideArray.modrankbk(3)))
            If cbindex >= 0 Then mod3Box.SelectedIndex = cbindex
        Else
            cbindex = FindInCB(mod1Box, PeptideArray.modextype(PeptideArray.modranksingle(1)))
            If cbindex >= 0 Then mod1Box.SelectedIndex = cbindex
            cbindex = FindInCB(mod2Box, PeptideArray.modextype(PeptideArray.modranksingle(2)))
            If cbindex >= 0 Then mod2Box.SelectedIndex = cbindex
            cbindex = FindInCB(mod3Box, PeptideArray.modextype(PeptideArray.modranksingle(3)))
            If cbindex >= 0 Then mod3Box.SelectedIndex = cbindex
        End If

        CreateAnnotatedImage()
    End Sub

    Private Sub ResetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetBtn.Click
        ' Index 0 is used as the reset choice in all three boxes.
        mod1Box.SelectedIndex = 0
        mod2Box.SelectedIndex = 0
        mod3Box.SelectedIndex = 0
        CreateAnnotatedImage()
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user changes, so setting SelectedIndex in code above
    ''' does not redraw a second time.
    ''' </summary>
    Private Sub ModBox_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mod1Box.SelectionChangeCommitted, mod2Box.SelectionChangeCommitted, mod3Box.SelectionChangeCommitted
        CreateAnnotatedImage()
    End Sub

    ''' <summary>
    ''' Each check box stores its own state, so that loading one of them in resultsFrm_Load never
    ''' overwrites the stored state of the other.
    ''' </summary>
    Private Sub GridChckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridChckBox.CheckedChanged
        SaveSetting("Array Analysis", "Settings", "ShowAssignedSpots", CStr(GridChckBox.Checked))
        CreateAnnotatedImage()
    End Sub

    Private Sub BothChckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BothChckBox.CheckedChanged
        SaveSetting("Array Analysis", "Settings", "MapBothSides", CStr(BothChckBox.Checked))
        CreateAnnotatedImage()
    End Sub

    Private Sub ModForAnalysisBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModForAnalysisBox.SelectedIndexChanged
        ' Stores the index, which is -1 when nothing is selected.
        SaveSetting("Array Analysis", "Settings", "ModForAnalysis", CStr(ModForAnalysisBox.SelectedIndex))

        CreateModificationChart()
    End Sub

    Private Sub TabAddModification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabAddModification.Click
        Dim TabPage As New TabPage
        ' Str puts a leading space before positive numbers, so the first page reads "Modification
        ' Analysis( 1)".
        ModificationTabNumber += 1
        TabPage.Text = "Modification Analysis(" & Str(ModificationTabNumber) & ")"
        TabControl.TabPages.Add(TabPage)

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        SlideScan.OpenOrderingPage()
    End Sub

    Private Sub ModForReactivityBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModForReactivityBox.SelectedIndexChanged
        SaveSetting("Array Analysis", "Settings", "ModForReactivity", CStr(ModForReactivityBox.SelectedIndex))
        CreateReactivityChart()
    End Sub


    ''' <summary>
    ''' The three specificity handlers share one setting key, so only the last mode chosen is
    ''' stored. Each one redraws the chart.
    ''' </summary>
    Private Sub MultiPeptideSpecificityButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiPeptideSpecificityButton.CheckedChanged
        SpecificityChartMode = SpecificityChartModeEnum.MULTIPEP
        SaveSetting("Array Analysis", "Settings", "MultiPeptideSpecificity", CStr(SpecificityChartMode))
        CreateSpecificityChart()
    End Sub

    Private Sub SinglePeptideSpecificityButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SinglePeptideSpecificityButton.CheckedChanged
        SpecificityChartMode = SpecificityChartModeEnum.SINGLEPEP
        SaveSetting("Array Analysis", "Settings", "MultiPeptideSpecificity", CStr(SpecificityChartMode))
        CreateSpecificityChart()
    End Sub

    Private Sub MultiPeptideToBkButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiPeptideToBkButton.CheckedChanged
        SpecificityChartMode = SpecificityChartModeEnum.MULTIPEPBK
        SaveSetting("Array Analysis", "Settings", "MultiPeptideSpecificity", CStr(SpecificityChartMode))
        CreateSpecificityChart()
    End Sub
    ''' <summary>
    ''' Returns the signed distance from ThePoint to the infinite line through TheStart and TheEnd.
    ''' It projects the point with t = (AP·AB)/(AB·AB), which is not limited to 0..1, then measures
    ''' to the projected point. For example, start (0,0), end (10,0) and point (3,4) give t = 0.3,
    ''' closest point (3,0) and distance 4. The cross product is 10*4 - 0*3 = 40 &gt; 0, so the
    ''' result is -4.
    ''' </summary>
    Private Function DistanceToLine(ByVal TheStart As Point, ByVal TheEnd As Point, ByVal ThePoint As Point)
        Dim AP, AB As Point
        Dim abab, apab, t As Double

        AP = New Point(ThePoint.X - TheStart.X, ThePoint.Y - TheStart.Y)
        AB = New Point(TheEnd.X - TheStart.X, TheEnd.Y - TheStart.Y)
        abab = AB.X * AB.X + AB.Y * AB.Y '// Dot product
        apab = AP.X * AB.X + AP.Y * AB.Y '// Dot product
        t = apab / abab
        ' Point holds integers, so the projected point is rounded to whole pixels before the
        ' distance is measured.
        Dim closePoint As New Point(TheStart.X + AB.X * t, TheStart.Y + AB.Y * t)
        Dim distance As Double = Math.Sqrt(Math.Abs((closePoint.X - ThePoint.X) * (closePoint.X - ThePoint.X)) + Math.Abs((closePoint.Y - ThePoint.Y) * (closePoint.Y - ThePoint.Y)))

        ' The sign comes from the 2D cross product AB × AP, so points on one side of the line give
        ' negative distances and points on the other side positive ones.
        If (TheEnd.X - TheStart.X) * (ThePoint.Y - TheStart.Y) - (TheEnd.Y - TheStart.Y) * (ThePoint.X - TheStart.X) > 0 Then
            distance = -distance
        End If
        Return distance

    End Function
End Class
