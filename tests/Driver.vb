Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports ARAN_Files

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own forms as a user would: the default instances that the program itself
''' uses, events raised through the controls, and the modal dialogs answered while they are open.
''' </summary>
Module Driver
    Public Const Title As String = "MODified™ Histone Peptide Array Analysis"

    Friend ReadOnly Property Forms As ARAN_Files.My.MyProject.MyForms
        Get
            Return ARAN_Files.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Runs a test on a thread of its own, so that it starts with new default instances of the
    ''' forms, as the program does; the forms are disposed afterwards.
    ''' </summary>
    Public Sub OnUiThread(ByVal Body As Action)
        Dim Failure As Exception = Nothing
        Dim Worker As New Thread(Sub()
                                     ' A fault inside a dialog's message loop is kept for the test instead of being shown.
                                     AddHandler Application.ThreadException, Sub(sender, e) Failure = e.Exception
                                     Try
                                         Body()
                                     Catch ex As Exception
                                         Failure = ex
                                     Finally
                                         For Each OpenForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                             OpenForm.Dispose()
                                         Next
                                     End Try
                                 End Sub) With {.IsBackground = True}
        Worker.SetApartmentState(ApartmentState.STA)
        Worker.Start()
        Assert.True(Worker.Join(120000), "the test did not finish: a dialog was left open. " & If(Failure Is Nothing, "", Failure.ToString()))
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ''' <summary>Raises an event of a control through its protected On... method, as a user action does.</summary>
    Public Sub Raise(ByVal Target As Object, ByVal OnMethod As String, ByVal e As EventArgs)
        Target.GetType().GetMethod(OnMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {e.GetType()}, Nothing).Invoke(Target, {e})
    End Sub

    Public Function Field(Of T)(ByVal Target As Object, ByVal Name As String) As T
        Return CType(Target.GetType().GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Target), T)
    End Function

    Public Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) (New Control() {c}).Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Answers the next modal dialog that opens on this thread (with that caption, where one is
    ''' given): Reply gets its form a second after it shows, and again while it stays open. Mono's
    ''' file dialogs list their folder in the background, and a click before that is done hangs them.
    ''' </summary>
    Public Sub Answer(ByVal Reply As Action(Of Form), Optional ByVal Caption As String = Nothing)
        Dim Known As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        Dim Dialog As Form = Nothing
        Dim Shown As DateTime
        Dim Poll As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler Poll.Tick, Sub()
                                  If Dialog Is Nothing Then
                                      Dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not Known.Contains(f) AndAlso (Caption Is Nothing OrElse f.Text = Caption))
                                      Shown = DateTime.Now
                                  ElseIf Dialog.IsDisposed OrElse Not Dialog.Visible Then
                                      Poll.Dispose()
                                  ElseIf DateTime.Now - Shown > TimeSpan.FromSeconds(1) Then
                                      Reply(Dialog)
                                  End If
                              End Sub
        Poll.Start()
    End Sub

    Public Function Press(ByVal ButtonText As String) As Action(Of Form)
        Return Sub(Dialog) AllControls(Dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = ButtonText).PerformClick()
    End Function

    ''' <summary>Types a file name into an open or save dialog and confirms it.</summary>
    Public Function ChooseFile(ByVal FileName As String) As Action(Of Form)
        Return Sub(Dialog)
                   AllControls(Dialog).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                   AllControls(Dialog).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Public Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>The layout rows as the program ships them: Location, Name, Mod 1 to Mod 4.</summary>
    Public Function Layout() As String()()
        Return File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ArrayLayout.csv")).Skip(1).Select(Function(l) l.Split(","c)).ToArray()
    End Function

    ''' <summary>How dark the made-up slide draws peptide n: 0.9 where it carries H3K4me3, else 0.2 to 0.4.</summary>
    Public Function SpotLevel(ByVal n As Integer) As Double
        If Layout()(n - 1).Contains("H3K4me3") Then Return 0.9
        Return 0.2 + (n Mod 5) * 0.05
    End Function

    ''' <summary>
    ''' Writes a made-up 1000 x 340 slide: both halves hold the 16 x 24 spots, 18 px apart, spot A1
    ''' at (40, 40) on the left and (490, 40) on the right. Light spots on black where Inverted;
    ''' squashed to a smaller Height where one is given.
    ''' </summary>
    Public Function MakeSlide(ByVal Folder As String, Optional ByVal Inverted As Boolean = False, Optional ByVal Height As Integer = 340) As String
        Dim FileName As String = Path.Combine(Folder, "slide.png")
        Using Slide As New Bitmap(1000, 340), g As Graphics = Graphics.FromImage(Slide)
            g.Clear(If(Inverted, Color.Black, Color.White))
            For n As Integer = 1 To 384
                Dim Gray As Integer = CInt(255 * If(Inverted, SpotLevel(n), 1 - SpotLevel(n)))
                Using SpotBrush As New SolidBrush(Color.FromArgb(Gray, Gray, Gray))
                    For Each LeftEdge As Integer In {40, 490}
                        g.FillEllipse(SpotBrush, LeftEdge + ((n - 1) Mod 24) * 18 - 6, 40 + ((n - 1) \ 24) * 18 - 6, 12, 12)
                    Next
                End Using
            Next
            Using Squashed As New Bitmap(Slide, 1000, Height)
                Squashed.Save(FileName, Imaging.ImageFormat.Png)
            End Using
        End Using
        Return FileName
    End Function

    ''' <summary>Shows the slide window as the start does and opens the slide through its Open Slide button.</summary>
    Public Function OpenSlide(ByVal SlideFile As String) As SlideScan
        Dim Slides As SlideScan = Forms.SlideScan
        Slides.Show()
        Application.DoEvents()
        Answer(ChooseFile(SlideFile))
        Slides.OpenSlideBtn.PerformClick()
        Return Slides
    End Function

    ''' <summary>A click on the slide at a point of the displayed image.</summary>
    Public Sub ClickSlide(ByVal Slides As SlideScan, ByVal X As Integer, ByVal Y As Integer)
        Cursor.Position = Slides.SlidePic.PointToScreen(New Point(X, Y))
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)
        Raise(Slides.SlidePic, "OnMouseDown", e)
        Raise(Slides.SlidePic, "OnMouseUp", e)
    End Sub

    ''' <summary>Picks a grid position in one of the row or column boxes, as a user does.</summary>
    Public Sub Choose(ByVal Box As ComboBox, ByVal Index As Integer)
        Box.SelectedIndex = Index
        Raise(Box, "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Marks A1 on both halves of the open slide as the reference spots and lays the grid.
    ''' </summary>
    Public Sub AssignSpots(ByVal Slides As SlideScan)
        ClickSlide(Slides, 40, 40)
        Slides.btnAssignLeft.PerformClick()
        Choose(Slides.cbLY, 0)
        Choose(Slides.cbLX, 0)
        ClickSlide(Slides, 490, 40)
        Slides.btnAssignRight.PerformClick()
        Choose(Slides.cbRY, 0)
        Choose(Slides.cbRX, 0)
        Slides.btnAssignSpotsVect.PerformClick()
    End Sub

    ''' <summary>The whole analysis of a made-up slide, from the start to the results window.</summary>
    Public Function Analyse(ByVal Folder As String) As resultsFrm
        Dim Slides As SlideScan = OpenSlide(MakeSlide(Folder))
        Slides.DarkRadioButton.Checked = True
        AssignSpots(Slides)
        Slides.btnExtractInt.PerformClick()
        Application.DoEvents()
        Return Forms.resultsFrm
    End Function

    Public Function Kind(ByVal Name As String) As Integer
        Return Array.IndexOf(PeptideArray.modextype, Name)
    End Function
End Module
