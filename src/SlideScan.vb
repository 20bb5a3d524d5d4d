' Turns a scanned peptide-array slide image into per-spot intensity results. The loaded image is
' scaled or cropped into a fixed 1000 x 340 working bitmap, and the user marks one left and one
' right reference spot by clicking the slide or the grid map and naming their grid positions. From
' those two points a rotated, scaled 16 x 49 grid is fitted, with column 25 left as a gap. Each
' spot's mean darkness is then sampled from the unmarked working bitmap and normalised. The
' results are written as separated text to the results form, which this form then hands control
' to. Three bitmaps are shared state: master_pic is the source, adjustedmaster_pic is the scaled
' working copy, and spottedmaster_pic is that copy with fitted circles drawn on.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.IO

Public Class SlideScan
    ''' <summary>
    ''' Set once results have been shown, after which closing this form only hides it again and
    ''' re-shows the results form.
    ''' </summary>
    Public UsingAsDialog As Boolean = False

    Private Const PicW As Integer = 1000 'width of picturebox to draw the slide image in
    Private Const PicH As Integer = 340 'height of pciturebox to draw the slide image in

    Public Enum Spotside
        NONE
        LEFT
        RIGHT
    End Enum
    Public save As Boolean = False 'saves the image with all detected spots
    ''' <summary>
    ''' Culture list separator used between output columns, so the exported text splits into columns
    ''' in locale-aware spreadsheet tools.
    ''' </summary>
    Public listsep As Char = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
    Public master_pic As System.Drawing.Bitmap 'original image - as loaded from file, may be cropped
    Public adjustedmaster_pic As System.Drawing.Bitmap 'original image - scaled appropriately to fit into PicW * PicH area (this is also wasy to draw on later)
    Public spottedmaster_pic As System.Drawing.Bitmap 'The final image with all the left and right spots
    ''' <summary>
    ''' Pixel positions in the 1000 x 340 display of the left (A) and right (B) reference spots.
    ''' </summary>
    Private AX, BX, AY, BY As Integer 'spot coordinates
    Private LastX, LastY As Integer 'last clicked spot coordinates
    Private HaveA, HaveB As Boolean 'we already clicked the left or right spot
    Private HaveLast As Boolean 'last spot was clicked
    Public AssignedSpots As Boolean = False 'both L/R spots are assigned and spot positions available
    Public ImageIsInverted As Boolean = False 'image format is inverted (white spots on black bkg)

    ''' <summary>
    ''' Which Assign button was pressed last; a grid map click then reassigns that side instead of
    ''' filling the next free one.
    ''' </summary>
    Private LastSpotAssigned As Spotside = Spotside.NONE

    ''' <summary>
    ''' Position of the latest plain click in display pixels, copied into A or B by AssignLeft or
    ''' AssignRight.
    ''' </summary>
    Private X As Integer = 0, Y As Integer = 0 'spot coordinates temporary storage
    ''' <summary>
    ''' Grid row runs 1..16 for letters A..P. The grid column counts across the whole 49-column
    ''' slide, so right-side columns carry an offset past the central gap.
    ''' </summary>
    Private AposX, AposY, BposX, BposY As Integer 'actual spot location in array grid coordinates for positions A/B

    Dim CropBoxStart, CropBoxEnd As Point
    Dim MouseCaptured As Boolean = False
    Dim MovedEnough As Boolean = False
    Dim HaveCropBox As Boolean = False

    ''' <summary>
    ''' Source-image rectangle currently mapped onto the display. CropButton_Click scales a dragged
    ''' box through it, and the results protocol reports it.
    ''' </summary>
    Dim CropX1 As Integer = 0, CropX2 As Integer = 0, CropY1 As Integer = 0, CropY2 As Integer = 0

    ''' <summary>
    ''' Half the fitted grid pitch in pixels; used only for drawing the fitted circles, since
    ''' extraction samples with a fixed radius of 2.
    ''' </summary>
    Public radius As Double 'the radius of the circle to compare the average intensity of
    ''' <summary>
    ''' Arrays hold 1001 entries, but only indices 1..384 are filled: 16 rows times 24 columns per
    ''' side, numbered row by row.
    ''' </summary>
    Public SpotXL(1000), SpotYL(1000) As Double 'array of the X and Y-coordinates of the spots involved
    Public SpotXR(1000), SpotYR(1000) As Double
    Public SpotIntL(1000), SpotIntR(1000), spotinterror(1000) As Double 'left and right intensities, difference intensity
    Public SpotIntAvrg(1000) As Double
    Public imagename As String, imagenm As String, imagetitle As String = ""
    Public imagetimestamp As DateTime = Now
    'Expriment settings
    Private F_cbLYSelected As Boolean = False
    Private F_cbRYSelected As Boolean = False

    Public F_ArrayLoaded As Boolean
    Public F_DataLoaded As Boolean

    Private Sub OpenSlideBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenSlideBtn.Click
        PeptideArray.Start()
    End Sub

    Sub open_scan()
        ' A cancelled dialog leaves the current image and state untouched but still rebuilds the
        ' window title from the previous imagetitle.
        OpenFileDialog1.Title = "Load Scanned Image file"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            imagename = OpenFileDialog1.FileName
            imagenm = PeptideArray.Getpath(imagename) & PeptideArray.GetFileName(imagename)
            imagetitle = Path.GetFileName(imagenm)

            Dim PreviousPic As Bitmap = master_pic
            master_pic = Image.FromFile(OpenFileDialog1.FileName)
            ' Frees the previous slide and its file.
            If Not PreviousPic Is Nothing Then PreviousPic.Dispose()
            ChartSubtitlesBox.Text = imagetitle
            ' The file's last-write time stands in for the scan time, and also prefills the
            ' experiment notes.
            imagetimestamp = FileSystem.FileDateTime(OpenFileDialog1.FileName)
            ExperimentNotesBox.Text = Format(imagetimestamp, "Medium Date") & " " & Format(imagetimestamp, "Medium Time")
            ' Reset rebuilds the crop, working bitmap and markers for the new image, discarding
            ' any spots assigned on the previous one.
            Reset()
        End If

        Dim title As String = imagetitle

        If imagetitle.Length > 0 Then title += " - "

        title += "MODified™ Histone Peptide Array Analysis"

        Me.Text = title

    End Sub

    ''' <summary>
    ''' Sets the crop rectangle to the whole image, then widens one side so it matches the display's
    ''' 340/1000 proportion. For example, a 2000 x 500 image has a ratio of 0.25, below 0.34, so
    ''' CropY2 becomes CInt(1999 * 0.34) = 680. This rectangle is the reference frame that the first
    ''' CropButton_Click maps a dragged box into.
    ''' </summary>
    Private Sub SetInitialCrop()
        If master_pic Is Nothing Then Exit Sub
        CropX1 = 0
        CropY1 = 0
        CropX2 = master_pic.Width - 1
        CropY2 = master_pic.Height - 1
        ' An image at most 1000 x 340 is stretched over the whole display, so the crop is the image.
        If master_pic.Width <= PicW AndAlso master_pic.Height <= PicH Then Exit Sub

        ' The ratio is height over width, 0.34 here. A smaller image ratio means the image is
        ' relatively wider than the display.
        Dim targetRatio As Single = PicH / PicW
        Dim currentRatio As Single = master_pic.Height / master_pic.Width
        If currentRatio <= targetRatio Then
            'it's too wide and not compact enough so we need o make it more compact
            CropY2 = CInt(CropX2 * targetRatio)
        Else
            'it's too tall and we need to make it less tall

            CropX2 = CInt(CropY2 / targetRatio)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds adjustedmaster_pic at exactly 1000 x 340 on a white background. With no crop box,
    ''' an image fitting within 1000 x 340 is stretched to fill the display, while a larger one is
    ''' scaled to fit without distortion. With a crop box, the crop rectangle is stretched to fill
    ''' the display. Pixel coordinates everywhere else, including clicks and spot sampling, refer to
    ''' this bitmap.
    ''' </summary>
    Private Sub AdjustOriginalImage()
        adjustedmaster_pic = New Bitmap(PicW, PicH)
        Dim g As Graphics = Graphics.FromImage(adjustedmaster_pic)

        g.Clear(Color.White)

        If Not master_pic Is Nothing Then
            If HaveCropBox = False Then
                'no restore the original with just a simple stretch
                Dim HeightToWidth As Single, DrawHeight As Single = PicH, DrawWidth As Single = PicW
                ' Worked examples: 2000 x 500 gives a ratio of 0.25, so it is drawn at 1000 x 250.
                ' 2000 x 1000 first gives a height of 500, over 340, so it is redrawn at 680 x
                ' 340.
                If master_pic.Width > PicW Then
                    'proportionally scale down to have at least the width-wise smaller will fit
                    HeightToWidth = master_pic.Height / master_pic.Width
                    DrawHeight = HeightToWidth * PicW
                    DrawWidth = PicW
                    If DrawHeight > PicH Then
                        'oops - too long - take the HeightToWidth as above
                        'and the DrawWidth needs to be reduced to be able to fit 
                        DrawWidth = DrawWidth * PicH / DrawHeight
                        DrawHeight = PicH
                    End If
                ElseIf master_pic.Height > PicH Then
                    'scale image proportionally so height matters - so DrawHeight is 340 and DrawWidth < 1000 to scale appropriately
                    DrawWidth = (master_pic.Width * PicH) / master_pic.Height
                    DrawHeight = PicH
                End If

                g.DrawImage(master_pic, 0, 0, DrawWidth, DrawHeight)
            Else
                Dim drect As Rectangle = New Rectangle(0, 0, PicW, PicH)
                Dim srect As Rectangle = New Rectangle(CropX1, CropY1, CropX2 - CropX1, CropY2 - CropY1)
                g.DrawImage(master_pic, drect, srect, GraphicsUnit.Pixel)
            End If
        End If

        ' Starts the marked copy as an unmarked duplicate, so the drawing of spots never touches
        ' the bitmap that intensities are read from.
        spottedmaster_pic = adjustedmaster_pic.Clone
    End Sub

    Private Sub SaveSlidePic_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveSlidePic.FileOk
        ' Saves the slide with the fitted blue circles. The red, green and blue click markers
        ' exist only in the on-screen buffer and are not included.
        spottedmaster_pic.Save(SaveSlidePic.FileName, Imaging.ImageFormat.Png)
    End Sub

    Private Sub SlidePic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlidePic.Click
    End Sub

    ''' <summary>
    ''' Reads the current cursor position rather than event coordinates; it is called from MouseUp,
    ''' so the position is where the button was released.
    ''' </summary>
    Private Sub SpotSelection()
        Dim pt As Point = SlidePic.PointToClient(Windows.Forms.Cursor.Position)
        txtbxResults.Text += "X=" & Str(pt.X) & ",Y= " & Str(pt.Y) & vbCrLf
        X = pt.X
        Y = pt.Y
        LastX = pt.X
        LastY = pt.Y
        HaveLast = True
        UpdateImage()
    End Sub

    ''' <summary>
    ''' Takes the last clicked point as the left reference. The grid position is set separately by
    ''' the combo boxes or the grid map, so the logged AposX/AposY may still hold older values.
    ''' </summary>
    Private Sub AssignLeft()
        AX = X
        AY = Y
        txtbxResults.Text += "Assigned left spot: " & Str(AX) & "/" & Str(AY) & " at: " & Str(AposX) & "/" & Str(AposY) & vbCrLf
        HaveA = True
        EnableButtons()
        UpdateImage()
    End Sub

    Private Sub btnAssignLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssignLeft.Click
        LastSpotAssigned = Spotside.LEFT
        AssignLeft()
    End Sub

    Private Sub AssignRight()
        BX = X
        BY = Y
        txtbxResults.Text += "Assigned right spot: " & Str(BX) & "/" & Str(BY) & " at: " & Str(BposX) & "/" & Str(BposY) & vbCrLf
        HaveB = True
        EnableButtons()
        UpdateImage()
    End Sub

    Private Sub btnAssignRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssignRight.Click
        LastSpotAssigned = Spotside.RIGHT
        AssignRight()
    End Sub

    ''' <summary>
    ''' X and Y are compared with Nothing, which for an Integer means 0, so a click exactly on the
    ''' top or left pixel edge counts as no click. The fit button also needs all four grid
    ''' coordinates non-zero, and extraction needs a completed fit and a loaded image.
    ''' </summary>
    Private Sub EnableButtons()
        Dim HaveClick As Boolean = (X <> Nothing) AndAlso (Y <> Nothing)
        btnAssignLeft.Enabled = HaveClick
        cbLY.Enabled = HaveClick
        cbLX.Enabled = HaveClick
        btnAssignRight.Enabled = HaveClick
        cbRY.Enabled = HaveClick
        cbRX.Enabled = HaveClick

        Dim havevectors = False
        If HaveA AndAlso HaveB Then
            If (AposX <> Nothing) AndAlso (AposY <> Nothing) AndAlso (BposX <> Nothing) AndAlso (BposY <> Nothing) Then
                havevectors = True
            End If
        End If
        btnAssignSpotsVect.Enabled = havevectors

        btnExtractInt.Enabled = AssignedSpots AndAlso Not (master_pic Is Nothing)

        CropButton.Enabled = HaveCropBox

    End Sub


    ''' <summary>
    ''' Picking a grid row before clicking Assign implicitly takes the current click as spot A.
    ''' </summary>
    Private Sub cbLY_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLY.SelectionChangeCommitted
        Dim selection As String
        If Not HaveA Then
            'if nothing allocated yet - allocate it now (as it says LX/LY belong to A)
            AssignLeft()

        End If
        selection = cbLY.SelectedItem.ToString
        Dim LY_count As Integer = 0
        selection = selection.ToUpper
        ' Maps row letters A..P to rows 1..16. Any other text leaves 0, which EnableButtons treats
        ' as unset.
        If selection = "A" Then
            LY_count = 1
        ElseIf selection = "B" Then
            LY_count = 2
        ElseIf selection = "C" Then
            LY_count = 3
        ElseIf selection = "D" Then
            LY_count = 4
        ElseIf selection = "E" Then
            LY_count = 5
        ElseIf selection = "F" Then
            LY_count = 6
        ElseIf selection = "G" Then
            LY_count = 7
        ElseIf selection = "H" Then
            LY_count = 8
        ElseIf selection = "I" Then
            LY_count = 9
        ElseIf selection = "J" Then
            LY_count = 10
        ElseIf selection = "K" Then
            LY_count = 11
        ElseIf selection = "L" Then
            LY_count = 12
        ElseIf selection = "M" Then
            LY_count = 13
        ElseIf selection = "N" Then
            LY_count = 14
        ElseIf selection = "O" Then
            LY_count = 15
        ElseIf selection = "P" Then
            LY_count = 16
        End If
        AposY = LY_count
        F_cbLYSelected = True
        EnableButtons()
    End Sub

    Private Sub cbRY_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRY.SelectionChangeCommitted
        Dim selection As String
        If Not HaveB Then
            AssignRight()

        End If
        selection = cbRY.SelectedItem.ToString
        Dim RY_count As Integer = 0
        selection = selection.ToUpper
        If selection = "A" Then
            RY_count = 1
        ElseIf selection = "B" Then
            RY_count = 2
        ElseIf selection = "C" Then
            RY_count = 3
        ElseIf selection = "D" Then
            RY_count = 4
        ElseIf selection = "E" Then
            RY_count = 5
        ElseIf selection = "F" Then
            RY_count = 6
        ElseIf selection = "G" Then
            RY_count = 7
        ElseIf selection = "H" Then
            RY_count = 8
        ElseIf selection = "I" Then
            RY_count = 9
        ElseIf selection = "J" Then
            RY_count = 10
        ElseIf selection = "K" Then
            RY_count = 11
        ElseIf selection = "L" Then
            RY_count = 12
        ElseIf selection = "M" Then
            RY_count = 13
        ElseIf selection = "N" Then
            RY_count = 14
        ElseIf selection = "O" Then
            RY_count = 15
        ElseIf selection = "P" Then
            RY_count = 16
        End If
        BposY = RY_count
        F_cbRYSelected = True
        EnableButtons()
    End Sub

    Private Sub cbLX_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLX.SelectionChangeCommitted
        If Not HaveA Then
            AssignLeft()
        End If

        ' Option Strict Off lets the item text convert implicitly to the integer column number.
        AposX = cbLX.SelectedItem.ToString
        EnableButtons()
    End Sub

    Private Sub cbRX_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRX.SelectionChangeCommitted
        If Not HaveB Then
            AssignRight()

        End If

        ' Right-hand columns are stored past the central gap, so column numbering continues across
        ' the whole slide grid.
        BposX = CInt(cbRX.SelectedItem.ToString) + 25 ' Set GridX for Spot B
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Rotates the point (x, y) about (Aroundx, Aroundy) by Angle radians using the standard 2-D
    ''' rotation matrix, writing the result back through the ByRef arguments. For example, rotating
    ''' (1, 0) about the origin by pi/2 gives (0, 1); with screen y pointing down, this appears as a
    ''' clockwise turn.
    ''' </summary>
    Private Sub RotateAround(ByRef x As Double, ByRef y As Double, ByVal Aroundx As Double, ByVal Aroundy As Double, ByVal Angle As Double)
        Dim localx As Double = x - Aroundx
        Dim localy As Double = y - Aroundy
        Dim cosAngle As Double = Math.Cos(Angle)
        Dim sinAngle As Double = Math.Sin(Angle)

        Dim newx As Double = localx * cosAngle - localy * sinAngle
        Dim newy As Double = localx * sinAngle + localy * cosAngle

        x = newx + Aroundx
        y = newy + Aroundy
    End Sub


    'Draw in each circle on the original image
    Private Sub btnAssignSpotsVect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssignSpotsVect.Click
        ' Fits the spot grid from two reference spots. The grid vector from A to B and the pixel
        ' vector between their clicks give the scale as pixels per grid step and the rotation as
        ' the difference of their angles. One column step becomes (dx, dy), and one row step is
        ' the perpendicular (-dy, dx). Example: A at grid (1,1) clicked at (100,50) and B at grid
        ' (26,1) clicked at (600,50) give 500/25 = 20 px per step with no rotation, so the grid
        ' starts at (100,50) and the radius is 10.
        Dim circlepen As New Pen(Color.Blue, 1)

        Dim spotcountR As Integer = 0 'spot count

        ' Copying from the unmarked working bitmap removes circles left by an earlier fit.
        spottedmaster_pic = New Bitmap(adjustedmaster_pic) 'make a new image without the previously drawn ellipses

        Dim g As Graphics = Graphics.FromImage(Me.spottedmaster_pic)
        Dim vbx = BposX - AposX
        Dim vby = BposY - AposY
        Dim dbx = BX - AX
        Dim dby = BY - AY
        Dim AngleA = Math.Atan2(vby, vbx)
        Dim AngleB = Math.Atan2(dby, dbx)
        Dim Aroundx = BX
        Dim Aroundy = BY
        Dim LengthA = Math.Sqrt((BposX - AposX) * (BposX - AposX) + (BposY - AposY) * (BposY - AposY))
        Dim LengthB = Math.Sqrt((BX - AX) * (BX - AX) + (BY - AY) * (BY - AY))
        Dim VectorCoef = LengthB / LengthA
        Dim dx = VectorCoef
        Dim dy = 0.0

        RotateAround(dx, dy, 0, 0, AngleB - AngleA)

        ' Steps back from A by (AposX - 1) columns and (AposY - 1) rows to find the pixel centre
        ' of grid cell (1,1).
        Dim DrawStartX = AX - dx * (AposX - 1) + dy * (AposY - 1)
        Dim DrawStartY = AY - dy * (AposX - 1) - dx * (AposY - 1)

        radius = VectorCoef / 2

        Dim colcount = 0
        Dim rowcount = 0

        'want to iterate through x and y - but draw with the right coords
        For i = 0 To 15
            colcount = 0
            For j = 0 To 48
                colcount += 1
                If (colcount <> 25) Then
                    g.DrawEllipse(circlepen, CInt(DrawStartX + (j * dx) - radius), CInt(DrawStartY + (j * dy) - radius), CInt(radius * 2), CInt(radius * 2))
                    If (colcount < 25) Then
                        ' Despite its name, rowcount runs through the left spots 1..384, row by
                        ' row.
                        rowcount += 1
                        SpotXL(rowcount) = DrawStartX + (j * dx)
                        SpotYL(rowcount) = DrawStartY + (j * dy)

                    ElseIf (colcount > 25) Then
                        spotcountR += 1
                        SpotXR(spotcountR) = DrawStartX + (j * dx)
                        SpotYR(spotcountR) = DrawStartY + (j * dy)

                    End If
                End If
            Next
            ' Moves the row start by one perpendicular step, (-dy, dx), to reach the next row.
            DrawStartX = DrawStartX - dy
            DrawStartY = DrawStartY + dx
        Next
        g.Dispose()
        UpdateImage()
        AssignedSpots = True
        EnableButtons()
    End Sub


    'Gets the average intensity of peptides on the original array.
    Private Function AverageCircleIntensity(MidX As Integer, MidY As Integer, radius As Integer) As Double

        Dim AverageIntensity As Double
        Dim SpotIntensityColor As Color
        Dim SpotBright As Single

        Dim SpotCounterCircle As Integer = 0

        Dim IntensitySum = 0.0

        Dim LeftX As Integer, RightX As Integer, TopY As Integer, bottomY As Integer
        LeftX = MidX - radius
        RightX = MidX + radius
        TopY = MidY - radius
        bottomY = MidY + radius

        Dim SpotOuterX1 As Integer, SpotOuterY1 As Integer
        Dim distance As Double
        Dim backcolor As Color

        If ImageIsInverted Then
            backcolor = Color.Black
        Else
            backcolor = Color.White
        End If

        For SpotOuterX1 = LeftX To RightX
            For SpotOuterY1 = TopY To bottomY
                distance = Math.Sqrt(Math.Pow(SpotOuterX1 - MidX, 2) + Math.Pow(SpotOuterY1 - MidY, 2))
                If distance <= radius Then
                    SpotCounterCircle += 1
                    ' Off-image samples are still counted in SpotCounterCircle, so they pull the
                    ' average down rather than being skipped.
                    If (SpotOuterX1 >= 0) AndAlso (SpotOuterX1 < adjustedmaster_pic.Width) AndAlso (SpotOuterY1 >= 0) AndAlso (SpotOuterY1 < adjustedmaster_pic.Height) Then
                        SpotIntensityColor = adjustedmaster_pic.GetPixel(SpotOuterX1, SpotOuterY1)
                    Else
                        SpotIntensityColor = backcolor
                    End If

                    If ImageIsInverted Then
                        SpotBright = SpotIntensityColor.GetBrightness
                    Else
                        SpotBright = 1 - SpotIntensityColor.GetBrightness
                    End If
                    IntensitySum += SpotBright

                End If
            Next
        Next

        AverageIntensity = IntensitySum / SpotCounterCircle

        'MidX and MidY are respectively the centre of the cirlcle whose average intensity need to be calculated'
        'radius is the radial distance of the circle whose average intensity or brightness needs to be calculated'

        Return AverageIntensity
    End Function

    'Results tab
    Private Sub LogImageSpotAssignmentProtocol()
        resultsFrm.Protocol.Text = "Analysis done at " & DateString & " " & TimeString & vbCrLf
        resultsFrm.Protocol.Text += "Slide image file loaded: " & imagename & vbCrLf
        resultsFrm.Protocol.Text += "Image timestamp: " & Format(imagetimestamp, "Medium Date") & " " & Format(imagetimestamp, "Medium Time") & vbCrLf
        If ImageIsInverted Then
            resultsFrm.Protocol.Text += "Slide image is inverted (white spots on black background)" & vbCrLf
        End If

        resultsFrm.Protocol.Text += "Using image region: " & Format(CropX1, "G") & "," & Format(CropY1, "G") & "," & Format(CropX2, "G") & "," & Format(CropY2, "G") & vbCrLf
        ' Chr(64 + row) turns row numbers 1..16 back into the letters A..P, and subtracting 25
        ' from BposX shows the right-side column number.
        resultsFrm.Protocol.Text += "Assigned left spot: " & Format(AX, "G") & "," & Format(AY, "") & " at: " & Format(AposX - 1, "G") & "," & Format(AposY - 1, "G") & " (at: " & Format(AposX, "G") & "," & Chr(64 + AposY) & ")" & vbCrLf
        resultsFrm.Protocol.Text += "Assigned right spot: " & Format(BX, "G") & "," & Format(BY, "") & " at: " & Format(BposX - 1, "G") & "," & Format(BposY - 1, "G") & " (at: " & Format(BposX - 25, "G") & "," & Chr(64 + BposY) & ")" & vbCrLf
    End Sub

    ''' <summary>
    ''' Samples every left and right spot, rescales all 768 values together by min-max into 0..1,
    ''' and averages each left/right pair. The error is |avg - left|, that is half the left-right
    ''' difference. For example, with min 0.2 and max 0.8, a raw value of 0.5 becomes 0.5. The
    ''' results are then written as separated text and the results form is shown.
    ''' </summary>
    Private Sub btnExtractInt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtractInt.Click
        Dim SpotNumber As Integer
        Dim MaxIntensity, MinIntensity As Double
        Dim TempString As String = ""

        LogImageSpotAssignmentProtocol()

        'Extracts the Intensities from all the spots (left and right spot, each with a radius of 2)
        For SpotNumber = 1 To (16 * 24)
            ' Samples at a fixed radius of 2 pixels around the rounded centre, not at the drawn
            ' circle radius, and reads from the unmarked working bitmap.
            SpotIntL(SpotNumber) = AverageCircleIntensity(CInt(SpotXL(SpotNumber)), CInt(SpotYL(SpotNumber)), 2)
            SpotIntR(SpotNumber) = AverageCircleIntensity(CInt(SpotXR(SpotNumber)), CInt(SpotYR(SpotNumber)), 2)
        Next

        ' The maximum and minimum over both sides. Both start from the same value so either array
        ' can move them.
        MaxIntensity = SpotIntR(1)
        MinIntensity = SpotIntR(1)
        For SpotNumber = 1 To (16 * 24)
            If (SpotIntR(SpotNumber) > MaxIntensity) Then
                MaxIntensity = SpotIntR(SpotNumber)
            End If
            If (SpotIntL(SpotNumber) > MaxIntensity) Then
                MaxIntensity = SpotIntL(SpotNumber)
            End If
            If (SpotIntR(SpotNumber) < MinIntensity) Then
                MinIntensity = SpotIntR(SpotNumber)
            End If
            If (SpotIntL(SpotNumber) < MinIntensity) Then
                MinIntensity = SpotIntL(SpotNumber)
            End If


        Next


        For SpotNumber = 1 To (16 * 24)
            ' If every spot has the same value the range is zero, so all values are set to 0
            ' instead of dividing by zero.
            If ((MaxIntensity - MinIntensity) = 0) Then
                SpotIntR(SpotNumber) = 0
                SpotIntL(SpotNumber) = 0
            Else
                SpotIntR(SpotNumber) = (SpotIntR(SpotNumber) - MinIntensity) / (MaxIntensity - MinIntensity)
                SpotIntL(SpotNumber) = (SpotIntL(SpotNumber) - MinIntensity) / (MaxIntensity - MinIntensity)
            End If
            SpotIntAvrg(SpotNumber) = (SpotIntL(SpotNumber) + SpotIntR(SpotNumber)) / 2
            ' Hands the averages to PeptideArray before its norm() call; only SpotIntAvrg and the
            ' left/right values written here appear in the text output.
            PeptideArray.inten(SpotNumber) = SpotIntAvrg(SpotNumber)
        Next


        PeptideArray.norm()
        For SpotNumber = 1 To (16 * 24)
            spotinterror(SpotNumber) = Math.Abs(SpotIntAvrg(SpotNumber) - SpotIntL(SpotNumber))
        Next

        'Replace the above printings in Intensities text with the Results txt box
        TempString = "Peptide Intensity Data" & vbCrLf

        ' Subtitle and notes are wrapped in double quotes so any list separators in them do not
        ' split columns.
        TempString += """" & ChartSubtitlesBox.Text & """" & vbCrLf
        TempString += """" & ExperimentNotesBox.Text & """" & vbCrLf

        TempString += "Peptide No." & listsep & "Location" & listsep & "Name" & listsep & "Mod 1" & listsep & "Mod 2" & listsep & "Mod 3" & listsep & "Mod 4" & listsep & "Intensity left" & listsep & "Intensity right" & listsep & "Intensity av." & listsep & "Error" & vbCrLf
        For SpotNumber = 1 To (16 * 24)
            TempString += Format(SpotNumber, "") & listsep & PeptideArray.namestuff(SpotNumber, 1) & listsep & PeptideArray.namestuff(SpotNumber, 2) & listsep & PeptideArray.namestuff(SpotNumber, 3) & listsep & PeptideArray.namestuff(SpotNumber, 4) & listsep & PeptideArray.namestuff(SpotNumber, 5) & listsep & PeptideArray.namestuff(SpotNumber, 6) & listsep
            ' Str$ always writes a period as the decimal mark and adds a leading space for
            ' non-negative numbers, whatever the culture.
            TempString += Str$(SpotIntL(SpotNumber)) & listsep & Str$(SpotIntR(SpotNumber)) & listsep & Str$(SpotIntAvrg(SpotNumber)) & listsep & Str$(spotinterror(SpotNumber)) & vbCrLf
        Next

        resultsFrm.IntensitiesTextBox.Text = TempString

        HideAndShowResults()
    End Sub

    'Displays the results and hides the slide assignment form
    Private Sub HideAndShowResults()

        ' From now on, closing this form is turned into hiding it (see SlideScan_FormClosing), so
        ' the form and its data stay alive behind the results.
        UsingAsDialog = True
        Me.Visible = False
        Me.ShowInTaskbar = False

        resultsFrm.Visible = True
        resultsFrm.Enabled = True
        resultsFrm.Show()
        resultsFrm.Activate()
        resultsFrm.UpdateFormData()

    End Sub


    ''' <summary>
    ''' Draws the 24 x 16 grid map with row letters and column numbers. The cell size is the smaller
    ''' of width/25 and height/17, leaving one extra cell for the labels. ArrayMap_Click repeats the
    ''' same cell-size formula, so the two must change together.
    ''' </summary>
    Private Sub ArrayMap_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ArrayMap.Paint
        Dim g As Graphics = e.Graphics
        Dim FormSlidePen As New Pen(Color.Black, 1)
        Dim ArrayMapBoxesOuterY = ArrayMap.Location.Y
        Dim ArrayMapBoxesOuterX = ArrayMap.Location.X
        ' The expression 24 / 2 evaluates before the subtraction, so this is (width - 12) / 25,
        ' truncated.
        Dim boxWidth As Double = Int((ArrayMap.Size.Width - 24 / 2) / 25)
        Dim boxHeight As Double = Int((ArrayMap.Size.Height - 5) / (17))
        Dim boxSize As Double = Math.Min(boxWidth, boxHeight)
        Dim LettersArray As String() = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P"}
        Dim NumbersArray As String() = {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"}
        Dim currindex As Integer = 1

        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

        Dim cf = New StringFormat()
        cf.Alignment = StringAlignment.Center
        Using numfont As New Font("Arial", 9, FontStyle.Regular)
            'do letters
            For Each lbl As String In LettersArray
                g.DrawString(lbl, numfont, Brushes.Crimson, ArrayMapBoxesOuterX + 5, CInt(ArrayMapBoxesOuterY + 5 + (boxSize * currindex)))
                currindex += 1
            Next

            'do numbers
            currindex = 1
            For Each lbl As String In NumbersArray
                g.DrawString(lbl, numfont, Brushes.Crimson, CInt(ArrayMapBoxesOuterX + 12 + (boxSize * currindex)), ArrayMapBoxesOuterY + 3, cf)
                currindex += 1
            Next
        End Using
        For i = 1 To 24
            For j = 1 To 16
                g.DrawEllipse(FormSlidePen, CInt(ArrayMapBoxesOuterX + 6 + i * boxSize), CInt(ArrayMapBoxesOuterY + 6 + j * boxSize), CSng(boxSize) - 2, CSng(boxSize) - 2)
            Next
        Next
    End Sub

    Private Sub SaveImgBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveSlidePic.ShowDialog()
    End Sub


    Private Sub ResetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetBtn.Click
        Reset()
    End Sub

    ''' <summary>
    ''' Clears click positions, assignments and the fit flag but keeps the crop, the grid
    ''' coordinates AposX/BposX and the working bitmap, so a crop can be followed by fresh spot
    ''' picking.
    ''' </summary>
    Private Sub PartialReset()
        cbLX.SelectedItem = Nothing
        cbLY.SelectedItem = Nothing
        cbRX.SelectedItem = Nothing
        cbRY.SelectedItem = Nothing
        AX = 0
        BX = 0
        AY = 0
        BY = 0
        X = 0
        Y = 0
        LastX = 0
        LastY = 0
        HaveA = False
        HaveB = False
        HaveLast = False
        AssignedSpots = False
        MouseCaptured = False

    End Sub

    ''' <summary>
    ''' Full reset: drops any pending crop box and restores the initial crop, then rebuilds the
    ''' unmarked working bitmap before refreshing the buttons and display.
    ''' </summary>
    Private Sub Reset()
        PartialReset()
        HaveCropBox = False
        SetInitialCrop()
        AdjustOriginalImage()
        EnableButtons()
        UpdateImage()
    End Sub

    Private Sub StartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartToolStripMenuItem.Click
        PeptideArray.Start()
    End Sub

    Private Sub SlideScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.AppIcon

        'setup the cursor correctly
        Dim cursorStream As New MemoryStream(My.Resources.cursor1)
        SlidePic.Cursor = New Cursor(cursorStream)

        ' GetSetting returns a string. Option Strict Off converts the stored "True", "False" or
        ' default "0" to Boolean here.
        ImageIsInverted = GetSetting("Array Analysis", "Settings", "ImageIsInverted", "0")
        LightRadioButton.Checked = ImageIsInverted
        DarkRadioButton.Checked = Not ImageIsInverted

        ' Called before any image is loaded, so it produces a blank white 1000 x 340 bitmap that
        ' UpdateImage can draw.
        AdjustOriginalImage()
        EnableButtons()

        UpdateImage()
    End Sub

    Private Sub SlideScan_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If UsingAsDialog Then
            e.Cancel = True
            HideAndShowResults()
        End If
    End Sub

    ''' <summary>
    ''' A press becomes a drag once the pointer moves more than 2 pixels on either axis. From then
    ''' on the rubber-band box is redrawn on every move.
    ''' </summary>
    Private Sub SlidePic_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SlidePic.MouseMove
        If MouseCaptured Then
            CropBoxEnd.X = e.X
            CropBoxEnd.Y = e.Y
            If (Math.Abs(CropBoxEnd.X - CropBoxStart.X) > 2) Or (Math.Abs(CropBoxEnd.Y - CropBoxStart.Y) > 2) Then
                MovedEnough = True
            End If
            If MovedEnough Then
                UpdateImage()
            End If
        End If
    End Sub

    Private Sub SlidePic_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SlidePic.MouseDown
        MouseCaptured = True
        HaveCropBox = False
        MovedEnough = False
        CropBoxStart.X = e.X
        CropBoxStart.Y = e.Y
        CropBoxEnd.X = e.X
        CropBoxEnd.Y = e.Y
        UpdateImage()
    End Sub

    ''' <summary>
    ''' A release without a drag counts as a spot click. After a drag, the box is kept only if it
    ''' has non-zero width and height.
    ''' </summary>
    Private Sub SlidePic_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SlidePic.MouseUp
        If MouseCaptured Then
            If MovedEnough Then
                CropBoxEnd.X = e.X
                CropBoxEnd.Y = e.Y
                HaveCropBox = (Not (CropBoxStart.X = CropBoxEnd.X)) AndAlso Not (CropBoxStart.Y = CropBoxEnd.Y)
                UpdateImage()
            Else
                SpotSelection()
            End If
            EnableButtons()
            MouseCaptured = False
        End If
    End Sub

    ''' <summary>
    ''' Turns a click into a 0-based grid column and row using the same cell size as ArrayMap_Paint,
    ''' subtracting one cell for the labels. For example, with a 20 px cell, e.X = 50 gives Int(44 /
    ''' 20) - 1 = 1, which is column 2. Spot A is filled first, then B, unless the last Assign
    ''' button pressed names a side to overwrite.
    ''' </summary>
    Private Sub ArrayMap_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ArrayMap.Click
        Dim boxWidth As Double = Int((ArrayMap.Size.Width - 24 / 2) / 25)
        Dim boxHeight As Double = Int((ArrayMap.Size.Height - 5) / (17))
        Dim boxSize As Double = Math.Min(boxWidth, boxHeight)
        Dim posX As Double = Int((e.X - 6) / boxSize) - 1
        Dim posY As Double = Int((e.Y - 6) / boxSize) - 1

        If posX >= 0 AndAlso posX < 24 AndAlso posY >= 0 AndAlso posY < 16 Then
            'valid grid coords clicked
            If (LastSpotAssigned <> Spotside.NONE) Then
                If (LastSpotAssigned = Spotside.LEFT) Then HaveA = False
                If (LastSpotAssigned = Spotside.RIGHT) Then HaveB = False
            End If
            If Not HaveA Then
                AssignLeft()
                AposX = posX + 1
                AposY = posY + 1
                cbLX.SelectedIndex = posX
                cbLY.SelectedIndex = posY
                EnableButtons()
            ElseIf Not HaveB Then
                AssignRight()
                ' Adding 26 turns the 0-based right column into its slide-wide column number after
                ' the central gap.
                BposX = posX + 26
                BposY = posY + 1
                cbRX.SelectedIndex = posX
                cbRY.SelectedIndex = posY
                EnableButtons()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Composes the display from the marked bitmap plus overlays: the drag box, a red ring at the
    ''' last click, a green ring for A and a blue ring for B. A 3 px white ring is drawn under each
    ''' A/B ring so it stays visible on dark spots.
    ''' </summary>
    Private Sub UpdateImage()
        Dim buffer As Bitmap = New Bitmap(SlidePic.Width, SlidePic.Height)
        Dim g As Graphics = Graphics.FromImage(buffer)
        g.Clear(Color.White)
        g.DrawImage(spottedmaster_pic, 0, 0)

        If MouseCaptured AndAlso (Not CropBoxStart = CropBoxEnd) Then
            Dim r As Rectangle = New Rectangle(Math.Min(CropBoxStart.X, CropBoxEnd.X), Math.Min(CropBoxStart.Y, CropBoxEnd.Y), Math.Abs(CropBoxEnd.X - CropBoxStart.X), Math.Abs(CropBoxEnd.Y - CropBoxStart.Y))

            g.DrawRectangle(Pens.Blue, r)
        End If
        Dim eraserPen As New Pen(Color.White, 3)
        Dim redcircle As New Pen(Color.Red, 1)
        Dim bluecircle As New Pen(Color.Blue, 1)
        Dim greencircle As New Pen(Color.Green, 1)
        If HaveLast Then
            g.DrawEllipse(redcircle, LastX - 8, LastY - 8, 16, 16)
        End If

        If HaveA Then
            g.DrawEllipse(eraserPen, AX - 8, AY - 8, 16, 16)
            g.DrawEllipse(greencircle, AX - 8, AY - 8, 16, 16)
        End If
        If HaveB Then
            g.DrawEllipse(eraserPen, BX - 8, BY - 8, 16, 16)
            g.DrawEllipse(bluecircle, BX - 8, BY - 8, 16, 16)
        End If

        g.Dispose()
        ' The image shown until now is drawn anew from spottedmaster_pic each time, so it is freed.
        Dim ShownImage As Image = SlidePic.Image
        SlidePic.Image = buffer
        If Not ShownImage Is Nothing Then ShownImage.Dispose()

    End Sub

    ''' <summary>
    ''' Maps a dragged display box back into source-image pixels. The box is first padded
    ''' symmetrically on its short side to the 340/1000 proportion. Example: a 100 x 100 box at x =
    ''' 200 has ratio 1 &gt; 0.34, so it widens by 100/0.34 - 100, about 194, to x of about 103 and
    ''' width of about 294. With a crop span of 1999 px, that becomes source x = 206 and width of
    ''' about 588.
    ''' </summary>
    Private Sub CropButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CropButton.Click
        If Not HaveCropBox Then Exit Sub

        Dim rectf As RectangleF = New RectangleF(Math.Min(CropBoxStart.X, CropBoxEnd.X), Math.Min(CropBoxStart.Y, CropBoxEnd.Y), Math.Abs(CropBoxEnd.X - CropBoxStart.X), Math.Abs(CropBoxEnd.Y - CropBoxStart.Y))
        Dim targetRatio As Single = PicH / PicW
        Dim currentRatio = rectf.Height / rectf.Width

        If currentRatio <= targetRatio Then
            'too wide - grow the rectangle height to match the target ratio
            Dim addwidth = (rectf.Width * targetRatio) - rectf.Height
            rectf.Y -= addwidth / 2
            rectf.Height += addwidth
        Else
            'too tall - grow the rectangle width to match the target ratio
            Dim addheight = (rectf.Height / targetRatio) - rectf.Width
            rectf.X -= addheight / 2
            rectf.Width += addheight

        End If

        Dim rect As Rectangle
        ' Scales relative to the current crop, not the full image, so repeated crops zoom in
        ' further.
        rect.X = CropX1 + CInt((rectf.X / PicW) * (CropX2 - CropX1))
        rect.Y = CropY1 + CInt((rectf.Y / PicH) * (CropY2 - CropY1))
        rect.Width = (rectf.Width / PicW) * (CropX2 - CropX1)
        rect.Height = (rectf.Height / PicH) * (CropY2 - CropY1)
        ' Only the top and left edges are clamped; the source rectangle may still extend past the
        ' right or bottom of the image.
        If (rect.Top < 0) Then rect.Y = 0
        If (rect.Left < 0) Then rect.X = 0

        CropX1 = rect.Left
        CropY1 = rect.Top
        CropX2 = rect.Right
        CropY2 = rect.Bottom

        ' Any spots assigned before are cleared, because their pixel positions refer to the old
        ' view.
        PartialReset()
        AdjustOriginalImage()
        HaveCropBox = False
        EnableButtons()
        UpdateImage()

    End Sub

    Private Sub AboutArrayAnalysisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutArrayAnalysisToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        OpenOrderingPage()
    End Sub

    Public Sub OpenOrderingPage()
        OpenAddress("http://www.peptide-arrays.example/catalog/667/histone-peptide-array")
    End Sub

    Private Sub DarkRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DarkRadioButton.CheckedChanged
        ' Each radio button's handler runs on every change to its checked state and immediately
        ' stores the mode with SaveSetting, so the choice persists for the next run.
        ImageIsInverted = False
        SaveSetting("Array Analysis", "Settings", "ImageIsInverted", ImageIsInverted)
    End Sub

    Private Sub LightRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LightRadioButton.CheckedChanged
        ImageIsInverted = True
        SaveSetting("Array Analysis", "Settings", "ImageIsInverted", ImageIsInverted)
    End Sub
End Class
