' Shows a tooltip naming the array spot under the cursor on the array picture, and hides it when
' the cursor leaves. MouseMove locates the spot from the cursor's distance to two lines through
' corner spot centres. It then checks that the cursor lies within one spot radius of that spot's
' centre. Finally it builds a label from the row letter, column number and the spot's name fields.
' The region also declares a structure for save-dialog settings and an enum of specificity chart
' modes.
Partial Public Class resultsFrm
    Inherits System.Windows.Forms.Form

#Region "Structures and variables"
#Region "Annotation"

    Private Sub arrayPict_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles arrayPict.MouseMove
        ' If the mouse hasn't moved, no action is necessary. (This is needed because of the "fake" mouse move events generated when a tooltip is displayed)
        If (LastArrayToolTipPoint.X = e.X And LastArrayToolTipPoint.Y = e.Y) Then Exit Sub
        ' Saved so the repeat event caused by showing the tooltip is ignored on the next call.
        LastArrayToolTipPoint.X = e.X
        LastArrayToolTipPoint.Y = e.Y
        AnnotationToolTip.UseFading = False
        ' Create and display the new ToolTip.
        Dim TA As New Point(SlideScan.SpotXL(1), SlideScan.SpotYL(1))
        ' Spots 1 and 361 share the first column (361 = 15 * 24 + 1). Spots 1 and 24 span the top
        ' row.
        Dim TB As New Point(SlideScan.SpotXL(361), SlideScan.SpotYL(361))
        Dim TC As New Point(SlideScan.SpotXL(24), SlideScan.SpotYL(24))
        Dim TP As New Point(e.X, e.Y - AnnotationPictureOffsetY)
        Dim distA As Double = DistanceToLine(TA, TB, TP) + SlideScan.radius
        Dim distB As Double = DistanceToLine(TC, TA, TP) + SlideScan.radius
        ' Adding a radius and then dividing by the diameter puts a spot centre mid-cell. A centre
        ' at distance 0 gives 0.5, which truncates to index 0.
        distA /= SlideScan.radius * 2
        distB /= SlideScan.radius * 2
        Dim TestX As Integer = Int(distA)
        Dim rawXcoord = TestX
        Dim TestY As Integer = Int(distB)
        ' Raw indices from 25 up belong to a second block on the right, so 25 maps to column 0. A
        ' raw 24 becomes -1 and falls into "no spot".
        If TestX >= 24 Then TestX = TestX - 25
        Dim ArrayPlace As String = ""
        ' Only a 24-column by 16-row grid is valid.
        If TestX < 0 Or TestY < 0 Or TestX >= 24 Or TestY >= 16 Then
            ArrayPlace = "no spot"
        Else
            Dim testSpotNumber As Integer = TestY * 24 + TestX + 1
            Dim TestPoint As New Point(SlideScan.SpotXL(testSpotNumber), SlideScan.SpotYL(testSpotNumber))
            ' The right block uses the same spot number but the right-hand coordinate tables.
            If rawXcoord >= 24 Then TestPoint = New Point(SlideScan.SpotXR(testSpotNumber), SlideScan.SpotYR(testSpotNumber))
            Dim testDistance = Math.Sqrt(Math.Abs((TP.X - TestPoint.X) * (TP.X - TestPoint.X)) + Math.Abs((TP.Y - TestPoint.Y) * (TP.Y - TestPoint.Y)))
            If testDistance > SlideScan.radius + 0.5 Then ' Allow a small margin of error
                ArrayPlace = "between spots"
            Else
                Dim RowNames() As String = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P"}
                ArrayPlace = RowNames(TestY) & Format(TestX + 1, "") & ": "
                ArrayPlace &= PeptideArray.namestuff(testSpotNumber, 3)
                ' Each of fields 4 to 6 is appended after a comma only when it is non-empty.
                If PeptideArray.namestuff(testSpotNumber, 4).Count > 0 Then
                    ArrayPlace = ArrayPlace & ", " & PeptideArray.namestuff(testSpotNumber, 4)
                End If
                If PeptideArray.namestuff(testSpotNumber, 5).Count > 0 Then
                    ArrayPlace = ArrayPlace & ", " & PeptideArray.namestuff(testSpotNumber, 5)
                End If
                If PeptideArray.namestuff(testSpotNumber, 6).Count > 0 Then
                    ArrayPlace = ArrayPlace & ", " & PeptideArray.namestuff(testSpotNumber, 6)
                End If
            End If
        End If
        ' Drawn 12 pixels right of and below the cursor.
        AnnotationToolTip.Show(ArrayPlace, arrayPict, e.X + 12, e.Y + 12)
    End Sub

    Private Sub arrayPict_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles arrayPict.MouseLeave
        AnnotationToolTip.UseFading = False
        ' Remove the ToolTip.
        AnnotationToolTip.Hide(arrayPict)
    End Sub
#End Region

    Public Structure TabInfoStructure
        Dim SaveAsPrompt As String
        Dim FileSuffix As String
        Dim FileExtension As String
        Dim FileFilter As String
        Public Sub New(ByRef a As String, ByRef b As String, ByRef c As String, ByRef d As String)
            SaveAsPrompt = a
            FileSuffix = b
            FileExtension = c
            FileFilter = d
        End Sub
    End Structure

    Public Enum SpecificityChartModeEnum
        MULTIPEP = 0
        MULTIPEPBK
        SINGLEPEP
    End Enum

#End Region
End Class
