' Builds every results view of the analysis window from scan and array data kept on SlideScan and
' PeptideArray. UpdateFormData refreshes the title and, unless UpdatingFormData is set, calls
' RealUpdateFormData. RealUpdateFormData recomputes background-subtracted intensities and then
' redraws each chart and picture from them. The Load handler restores checkbox, radio-button and
' combo-box choices from saved settings before any data is shown. Peptide and modification arrays
' on PeptideArray are indexed from 1, while the arrays handed to the charts start at 0, so most
' loops shift by one.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Imaging
Imports System.IO

Partial Public Class resultsFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The " - " separator is added only when imagetitle is non-empty, so an untitled scan shows
    ''' just the analysis title. Me.Update repaints the title even when the early exit below skips
    ''' the rebuild.
    ''' </summary>
    Public Sub UpdateFormData()
        IsModified = True
        Dim FormTitle As String = SlideScan.imagetitle
        If SlideScan.imagetitle.Length > 0 Then FormTitle += " - "
        FormTitle += "MODified™ Histone Peptide Array Analysis"
        Me.Text = FormTitle
        Me.Update()
        If UpdatingFormData = True Then Exit Sub
        RealUpdateFormData()
    End Sub
    ''' <summary>
    ''' The tab control and the warning box are always set to opposite visibility, so exactly one of
    ''' them shows.
    ''' </summary>
    Private Sub EnableTabs(ByVal DoEnable As Boolean)
        TabControl.Visible = DoEnable
        NoOutputWarningBox.Visible = (Not DoEnable)
    End Sub
    ''' <summary>
    ''' Each call appends a new Background line to Protocol rather than replacing the old one, so
    ''' repeated updates leave one line per call.
    ''' </summary>
    Private Sub RealUpdateFormData()
        Cursor.Current = Cursors.WaitCursor

        ' Rounds to three decimals before formatting, so a background of 123.45678 is written as
        ' 123.457.
        Dim background As String = Format(Math.Round(PeptideArray.background, 3), "")
        Protocol.Text += "Background: " & background & vbNewLine

        EnableTabs(SlideScan.AssignedSpots)

        SetSaveMenuText()
        ' Must run before CreateModificationChart and CreateReactivityChart, which plot intenback
        ' rather than the raw intensities.
        AdjustForBackgroundIntensity()
        CreateAlignmentPicture()
        CreateBackgroundChart()
        CreateScatterChart()
        CreateSpecificityChart()
        CreateAnnotatedImage()
        CreateModificationChart()
        CreateReactivityChart()

        ' Clearing the flag lets the next UpdateFormData go on to a full rebuild.
        UpdatingFormData = False
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Covers peptides 1 to peptot. With background 120, an intensity of 500 becomes 380 and one of
    ''' 90 becomes 0.
    ''' </summary>
    Private Sub AdjustForBackgroundIntensity()
        ' Intensity above the background in use, never below 0.
        For n As Integer = 1 To PeptideArray.peptot
            PeptideArray.intenback(n) = Math.Max(0, PeptideArray.inten(n) - PeptideArray.background)
        Next
    End Sub
    Private Sub resultsFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.AppIcon
        ' The custom cursor is loaded from resource bytes through an in-memory stream.
        Dim cursorObj As New MemoryStream(My.Resources.cursor1)
        arrayPict.Cursor = New System.Windows.Forms.Cursor(cursorObj)

        ' Tabs stay hidden until RealUpdateFormData reports assigned spots.
        EnableTabs(False)

        ' The checkboxes default to unchecked when no setting has been saved, because the default
        ' text "0" converts to False.
        GridChckBox.Checked = CBool(GetSetting("Array Analysis", "Settings", "ShowAssignedSpots", "0"))
        BothChckBox.Checked = CBool(GetSetting("Array Analysis", "Settings", "MapBothSides", "0"))
        ' The default mode is the integer value of MULTIPEP, written out as text.
        SpecificityChartMode = CInt(GetSetting("Array Analysis", "Settings", "MultiPeptideSpecificity", Format(SpecificityChartModeEnum.MULTIPEP)))
        ' At most one radio button ends up checked, and none is checked if the stored mode matches
        ' no enum value.
        MultiPeptideSpecificityButton.Checked = (SpecificityChartMode = SpecificityChartModeEnum.MULTIPEP)
        MultiPeptideToBkButton.Checked = (SpecificityChartMode = SpecificityChartModeEnum.MULTIPEPBK)
        SinglePeptideSpecificityButton.Checked = (SpecificityChartMode = SpecificityChartModeEnum.SINGLEPEP)
        ' Index 0 is the "no choice" entry: CreateModificationChart treats it as nothing selected,
        ' and ColourPart ignores it.
        ModForAnalysisBox.SelectedIndex = CInt(GetSetting("Array Analysis", "Settings", "ModForAnalysis", "0"))
        ModForReactivityBox.SelectedIndex = CInt(GetSetting("Array Analysis", "Settings", "ModForReactivity", "0"))

        ' All three colour boxes start at 0, so the annotated image first shows no filled spots.
        mod1Box.SelectedIndex = 0
        mod2Box.SelectedIndex = 0
        mod3Box.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Plots one bar per peptide carrying the chosen modification, using that peptide's intenback.
    ''' Each bar is labelled with every modification the peptide carries, joined by commas.
    ''' </summary>
    Private Sub CreateModificationChart()
        Dim FontTitleChart As New Font("Arial", 11, FontStyle.Bold)
        Dim FontCharacteristics As New Font("Arial", 9, FontStyle.Regular)

        ModificationAnalysisChart.Titles.Item(1).Text = SlideScan.ChartSubtitlesBox.Text
        ModificationAnalysisChart.Titles.Item(2).Text = SlideScan.ExperimentNotesBox.Text

        ModificationAnalysisChart.ChartAreas(0).AxisX.Title = "(Please Select a Modification For Analysis) "
        ModificationAnalysisChart.ChartAreas(0).AxisX.LabelStyle.Enabled = True
        ModificationAnalysisChart.ChartAreas(0).AxisX.LabelStyle.Angle = -60

        ModificationAnalysisChart.ChartAreas(0).AxisX.TitleFont = FontTitleChart
        ModificationAnalysisChart.ChartAreas(0).AxisX.LabelStyle.Font = FontCharacteristics
        ModificationAnalysisChart.Series(0).CustomProperties = "PixelPointWidth = 8"

        Dim modnum As Integer = ModForAnalysisBox.SelectedIndex
        ' An index of 0, or -1 when nothing is selected, clears the bars and leaves the prompt as
        ' the axis title.
        If modnum <= 0 Then
            ModificationAnalysisChart.Series(0).Points.Clear()
            Exit Sub
        End If

        ModificationAnalysisChart.ChartAreas(0).AxisX.Title = PeptideArray.modextype(modnum)

        ' The first pass counts matching peptides so the label and value arrays can be sized
        ' exactly. If the count is zero, both arrays are empty.
        Dim ValuePointCount As Integer = 0
        For i As Integer = 1 To PeptideArray.peptot
            If PeptideArray.modif(i, modnum) <> 0 Then ValuePointCount += 1
        Next
        Dim yvalues(0 To ValuePointCount - 1) As Double
        Dim xlabels(0 To ValuePointCount - 1) As String
        Dim modpep As Integer = -1
        Dim pointslot As Integer = 0
        For i As Integer = 1 To PeptideArray.peptot
            If PeptideArray.modif(i, modnum) <> 0 Then
                xlabels(pointslot) = ""
                For j As Integer = 1 To PeptideArray.modtot
                    If PeptideArray.modif(i, j) <> 0 Then
                        If xlabels(pointslot).Length > 0 Then xlabels(pointslot) &= ","
                        xlabels(pointslot) &= PeptideArray.modextype(j)
                    End If
                Next
                ' Marks the first peptide whose only modification is the chosen one. For example,
                ' if kind A is chosen, a peptide with A and B gets the label "A,B", while the
                ' first peptide with just A gets "A" and is remembered here.
                If xlabels(pointslot) = PeptideArray.modextype(modnum) AndAlso modpep < 0 Then modpep = pointslot
                yvalues(pointslot) = PeptideArray.intenback(i)
                pointslot += 1
            End If
        Next

        ModificationAnalysisChart.Series(0).Points.DataBindXY(xlabels, yvalues)
        ' Only the remembered bar is relabelled, with a leading "*". If no peptide carries the
        ' chosen kind alone, modpep stays -1 and no bar is marked.
        For ic As Integer = 0 To ValuePointCount - 1
            If ic = modpep Then
                ModificationAnalysisChart.Series(0).Points.Item(ic).AxisLabel = "*" & PeptideArray.modextype(modnum)
            End If
        Next
        ModificationAnalysisChart.Update()
    End Sub
    ''' <summary>
    ''' Draws one bar per modification kind from 1 to modextot. Each bar's height is the intenback
    ''' of that kind's single-modification peptide, found through Singles, and a negative Singles
    ''' entry gives a zero bar.
    ''' </summary>
    Private Sub CreateReactivityChart()
        Dim FontTitleChart As New Font("Arial", 11, FontStyle.Bold)
        Dim FontAxisLabels As New Font("Arial", 8, FontStyle.Regular)

        ReactivityChart.Titles.Item(1).Text = SlideScan.ChartSubtitlesBox.Text
        ReactivityChart.Titles.Item(2).Text = SlideScan.ExperimentNotesBox.Text

        Dim chartTitle As String = "Single Modification Peptide Reactivity"
        Dim modnum As Integer = ModForReactivityBox.SelectedIndex
        ' Both branches set the same placeholder title. When a kind is selected, the title gets "
        ' (Scaled)" and the axis title is replaced by the kind's name a few lines below.
        If modnum > 0 Then
            ReactivityChart.ChartAreas(0).AxisX.Title = "(No Modification Selected For Scaling)"
            chartTitle &= " (Scaled)"
        Else
            ReactivityChart.ChartAreas(0).AxisX.Title = "(No Modification Selected For Scaling)"
        End If

        ReactivityChart.Titles.Item(0).Text = chartTitle
        ReactivityChart.ChartAreas(0).AxisX.TitleFont = FontTitleChart
        ReactivityChart.ChartAreas(0).AxisX.LabelStyle.Font = FontAxisLabels
        ReactivityChart.Series(0).CustomProperties = "PixelPointWidth = 8"

        If modnum > 0 Then ReactivityChart.ChartAreas(0).AxisX.Title = PeptideArray.modextype(modnum)

        Dim yvalues(0 To (PeptideArray.modextot - 1)) As Double
        Dim xlabels(0 To (PeptideArray.modextot - 1)) As String

        ' modadj stays 1 when the selected modification has no positive single-peptide index, or
        ' that peptide is not above background, so bars are unscaled. Example: a reference
        ' intensity of 0.4 gives Scaling 2.5, so 0.3 plots as 0.75 and 0.6 is capped at 1.0.
        Dim modadj As Double = 1.0
        If PeptideArray.Singles(modnum) > 0 AndAlso PeptideArray.intenback(PeptideArray.Singles(modnum)) > 0 Then
            modadj = PeptideArray.intenback(PeptideArray.Singles(modnum))
        End If
        Dim Scaling As Double = 1.0 / modadj
        ' Bar i shows kind i + 1, because Singles and modextype are indexed from 1.
        For i As Integer = 0 To PeptideArray.modextot - 1
            xlabels(i) = PeptideArray.modextype(i + 1)
            If PeptideArray.Singles(i + 1) < 0 Then
                yvalues(i) = 0.0
            Else
                yvalues(i) = PeptideArray.intenback(PeptideArray.Singles(i + 1))
            End If
            yvalues(i) *= Scaling
            If yvalues(i) > 1.0 Then yvalues(i) = 1.0
        Next
        ReactivityChart.Series(0).Points.DataBindXY(xlabels, yvalues)

        ' Colours the last 13 bars, counting back from the end: three gold, two red, then eight
        ' green. This indexing needs modextot to be at least 13.
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 13).Color = Color.Gold
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 12).Color = Color.Gold
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 11).Color = Color.Gold

        ReactivityChart.Series(0).Points(PeptideArray.modextot - 10).Color = Color.Red
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 9).Color = Color.Red

        ReactivityChart.Series(0).Points(PeptideArray.modextot - 8).Color = Color.Green
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 7).Color = Color.Green
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 6).Color = Color.Green
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 5).Color = Color.Green
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 4).Color = Color.Green
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 3).Color = Color.Green
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 2).Color = Color.Green
        ReactivityChart.Series(0).Points(PeptideArray.modextot - 1).Color = Color.Green

        ReactivityChart.Update()
    End Sub
    Private Sub CreateAlignmentPicture()
        ' The picture box is given the same image object that SlideScan holds, not a redrawn one.
        AlignmentPictureBox.Image = SlideScan.spottedmaster_pic
    End Sub
    ''' <summary>
    ''' Plots the raw intensities, not intenback, against peptide numbers 1 to peptot.
    ''' </summary>
    Private Sub CreateBackgroundChart()
        Dim PeptideNumbers(0 To PeptideArray.peptot - 1) As Double
        Dim Intensities(0 To PeptideArray.peptot - 1) As Double
        For i As Integer = 0 To PeptideArray.peptot - 1
            PeptideNumbers(i) = i + 1
            Intensities(i) = PeptideArray.inten(i + 1)
        Next
        BackgroundChart.Titles.Item(1).Text = SlideScan.ChartSubtitlesBox.Text
        BackgroundChart.Titles.Item(2).Text = SlideScan.ExperimentNotesBox.Text

        BackgroundChart.Series("Data").Points.DataBindXY(PeptideNumbers, Intensities)
        ' The level being edited, as a line across all peptides.
        BackgroundChart.Series("Background").Points.DataBindXY({1.0, PeptideArray.peptot}, {PeptideArray.tempbackground, PeptideArray.tempbackground})
        TextBackground.Text = Format(Math.Round(PeptideArray.tempbackground, 3), "")
        BackgroundChart.Update()
    End Sub
    ''' <summary>
    ''' 255 where peptide n carries the kind chosen in the box, else 0. The box's first item chooses
    ''' no kind.
    ''' </summary>
    Private Function ColourPart(ByVal Box As ComboBox, ByVal n As Integer) As Integer
        If Box.SelectedIndex > 0 AndAlso PeptideArray.modif(n, Box.SelectedIndex) <> 0 Then Return 255
        Return 0
    End Function
    ''' <summary>
    ''' Draws the adjusted scan shifted down by AnnotationPictureOffsetY, then draws spot circles
    ''' whose centres are shifted by the same amount so they line up with the image.
    ''' </summary>
    Private Sub CreateAnnotatedImage()
        Dim AnnotatedPic As New Bitmap(arrayPict.Width, arrayPict.Height)
        Dim g As Graphics = Graphics.FromImage(AnnotatedPic)
        g.Clear(Color.White)
        g.DrawImage(SlideScan.adjustedmaster_pic, 0, AnnotationPictureOffsetY)

        Dim radius As Single = SlideScan.radius
        For n As Integer = 1 To PeptideArray.peptot
            ' Each rectangle is a square of side 2 × radius centred on the spot. A centre of (50,
            ' 40) with radius 6 and offset 20 gives a 12 × 12 square at (44, 54).
            Dim LeftSpot As New RectangleF(SlideScan.SpotXL(n) - radius, SlideScan.SpotYL(n) - radius + AnnotationPictureOffsetY, radius * 2, radius * 2)
            Dim RightSpot As New RectangleF(SlideScan.SpotXR(n) - radius, SlideScan.SpotYR(n) - radius + AnnotationPictureOffsetY, radius * 2, radius * 2)
            ' mod1Box gives red, mod2Box green and mod3Box blue, added together where a peptide carries
            ' several of the chosen kinds.
            Dim SpotColor As Color = Color.FromArgb(ColourPart(mod1Box, n), ColourPart(mod2Box, n), ColourPart(mod3Box, n))
            ' Black means the peptide carries none of the chosen kinds, so nothing is filled. A
            ' peptide matching the first and third boxes is filled magenta (255, 0, 255).
            If SpotColor.ToArgb <> Color.Black.ToArgb Then
                Using SpotBrush As New SolidBrush(SpotColor)
                    g.FillEllipse(SpotBrush, LeftSpot)
                    ' Right-hand spots are filled only when BothChckBox is checked, but the grid
                    ' outlines below cover both sides.
                    If BothChckBox.Checked Then g.FillEllipse(SpotBrush, RightSpot)
                End Using
            End If
            If GridChckBox.Checked Then
                g.DrawEllipse(Pens.Gray, LeftSpot)
                g.DrawEllipse(Pens.Gray, RightSpot)
            End If
        Next
        ' The Graphics object is released here, and the finished bitmap stays in use as the
        ' picture box image.
        g.Dispose()
        arrayPict.Image = AnnotatedPic
    End Sub
    ''' <summary>
    ''' Plots each peptide's left-spot intensity against its right-spot intensity, then builds a
    ''' histogram of the spot errors.
    ''' </summary>
    Private Sub CreateScatterChart()
        Dim ErrorChartCounts(0 To 6) As Integer
        Dim ErrorChartLabels(0 To 6) As String

        Dim LeftInts(0 To PeptideArray.peptot - 1) As Double
        Dim RightInts(0 To PeptideArray.peptot - 1) As Double

        Dim FontTitleChart As New Font("Arial", 11, FontStyle.Bold)
        Dim FontCharacteristics As New Font("Arial", 10, FontStyle.Regular)

        For i As Integer = 0 To PeptideArray.peptot - 1
            LeftInts(i) = SlideScan.SpotIntL(i + 1)
            RightInts(i) = SlideScan.SpotIntR(i + 1)
            ' Only a pair where both sides are zero is replaced by 1e-10; a pair with a single
            ' zero side is kept as it is.
            If LeftInts(i) = 0.0 AndAlso RightInts(i) = 0.0 Then
                LeftInts(i) = 1.0E-10
                RightInts(i) = 1.0E-10
            End If
        Next
        ScatterChart.Titles.Item(1).Text = SlideScan.ChartSubtitlesBox.Text
        ScatterChart.Titles.Item(2).Text = SlideScan.ExperimentNotesBox.Text

        ScatterChart.Series(0).Points.DataBindXY(LeftInts, RightInts)
        ScatterChart.ChartAreas(0).AxisX.TitleFont = FontTitleChart
        ScatterChart.ChartAreas(0).AxisY.TitleFont = FontTitleChart

        For i As Integer = 0 To 6
            ErrorChartCounts(i) = 0
        Next i
        ' Each lower bound belongs to the higher bucket, so an error of exactly 0.05 is counted as
        ' "5-10%". Values of 0.5 or more, and any non-numeric value that fails every comparison,
        ' go to ">50%".
        For i As Integer = 1 To PeptideArray.peptot
            If SlideScan.spotinterror(i) < 0.05 Then
                ErrorChartCounts(0) += 1
            ElseIf SlideScan.spotinterror(i) < 0.1 Then
                ErrorChartCounts(1) += 1
            ElseIf SlideScan.spotinterror(i) < 0.2 Then
                ErrorChartCounts(2) += 1
            ElseIf SlideScan.spotinterror(i) < 0.3 Then
                ErrorChartCounts(3) += 1
            ElseIf SlideScan.spotinterror(i) < 0.4 Then
                ErrorChartCounts(4) += 1
            ElseIf SlideScan.spotinterror(i) < 0.5 Then
                ErrorChartCounts(5) += 1
            Else
                ErrorChartCounts(6) += 1
            End If
        Next i
        ErrorChartLabels(0) = "0-5%"
        ErrorChartLabels(1) = "5-10%"
        ErrorChartLabels(2) = "10-20%"
        ErrorChartLabels(3) = "20-30%"
        ErrorChartLabels(4) = "30-40%"
        ErrorChartLabels(5) = "40-50%"
        ErrorChartLabels(6) = ">50%"

        ErrorChart.Titles.Item(1).Text = SlideScan.ChartSubtitlesBox.Text
        ErrorChart.Titles.Item(2).Text = SlideScan.ExperimentNotesBox.Text

        ErrorChart.Series(0).Points.DataBindXY(ErrorChartLabels, ErrorChartCounts)
        ErrorChart.ChartAreas(0).AxisX.TitleFont = FontTitleChart
        ErrorChart.ChartAreas(0).AxisY.TitleFont = FontTitleChart
        ' An interval of 1 puts a label under each of the seven buckets.
        ErrorChart.ChartAreas(0).AxisX.Interval = 1
        ErrorChart.ChartAreas(0).AxisX.LabelStyle.Font = FontCharacteristics

        ScatterChart.Update()
        ErrorChart.Update()
    End Sub
End Class
