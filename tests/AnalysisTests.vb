Imports ARAN_Files

''' <summary>The layout and the rules of the analysis that both windows rest on.</summary>
Public Class AnalysisTests

    ''' <summary>Loads the layout as Open Slide does, with the file dialog cancelled.</summary>
    Private Shared Sub LoadLayout()
        Forms.SlideScan.Show()
        Answer(Press("Cancel"))
        Form1.Start()
    End Sub

    <Fact>
    Public Sub LayoutGivesEveryKindASinglePeptideAndFillsTheBoxesInKindOrder()
        OnUiThread(Sub()
                       LoadLayout()
                       Assert.Equal(384, Form1.peptot)
                       Assert.InRange(Form1.modextot, 13, 100)
                       Assert.Equal(Form1.modextot, Form1.modtot)
                       Assert.Equal("A1", Form1.namestuff(1, 1))
                       Assert.Equal("P24", Form1.namestuff(384, 1))
                       Assert.Equal("", Form1.namestuff(1, 4))
                       Assert.Equal(-1, Form1.Singles(0))
                       For k As Integer = 1 To Form1.modextot
                           Dim SinglePeptide As Integer = Form1.Singles(k)
                           Assert.Equal(Form1.modextype(k), Form1.namestuff(SinglePeptide, 3))
                           Assert.Equal(1, Enumerable.Range(1, Form1.modextot).Where(Function(j) Form1.modif(SinglePeptide, j) <> 0).Count())
                           Assert.Equal(Form1.modextype(k), Forms.resultsFrm.ModForAnalysisBox.Items(k))
                       Next
                       Assert.Equal(Form1.modextot + 1, Forms.resultsFrm.mod3Box.Items.Count)
                       Assert.Contains(Enumerable.Range(1, 384), Function(n) Form1.namestuff(n, 3) = "")
                       Assert.Contains(Enumerable.Range(1, 384), Function(n) Form1.namestuff(n, 6) <> "")
                   End Sub)
    End Sub

    <Fact>
    Public Sub NormSetsBothLevelsToTheMedianIntensity()
        OnUiThread(Sub()
                       LoadLayout()
                       ' A shuffled 0 to 383 thousandths: the median of an even count is the mean of the middle two.
                       For n As Integer = 1 To 384
                           Form1.inten(n) = ((n * 7) Mod 384) / 1000
                       Next
                       Form1.norm()
                       Assert.Equal(0.1915, Form1.background, 9)
                       Assert.Equal(Form1.background, Form1.tempbackground)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RankingPutsTheHighestFirstKeepsTiesInOrderAndGivesZeroForAZeroDivisor()
        OnUiThread(Sub()
                       LoadLayout()
                       Dim Chosen As Integer = 5
                       Dim Carriers = Function(k As Integer) Enumerable.Range(1, 384).Where(Function(n) Form1.modif(n, k) <> 0).ToList()

                       ' Only kind 5's single peptide shows: no kind has a non-zero average without it.
                       For n As Integer = 1 To 384
                           Form1.intenback(n) = If(n = Form1.Singles(Chosen), 1, 0)
                       Next
                       Form1.CreateRankOutput()
                       Assert.All(Enumerable.Range(1, Form1.modextot), Sub(k) Assert.Equal(0.0, Form1.spec(k)))
                       Assert.Equal(Enumerable.Range(1, Form1.modextot), Form1.modrank.Skip(1))
                       Assert.Equal(Chosen, Form1.modrankbk(1))
                       Assert.Equal(1.0 / Carriers(Chosen).Count, Form1.spec2(Chosen), 9)
                       Assert.Equal(New Integer() {Chosen, 1, 2, 3}, Form1.modranksingle.Skip(1).Take(4))
                       Dim Sep As Char = Forms.SlideScan.listsep
                       Dim Peptides() As String = Forms.resultsFrm.RankedPeptideTextBox.Lines
                       Assert.StartsWith("1" & Sep & Form1.Singles(Chosen) & Sep, Peptides(1))
                       Assert.StartsWith("2" & Sep & "1" & Sep & "A1" & Sep, Peptides(2))
                       Assert.StartsWith("1" & Sep & Form1.modextype(1) & Sep & " 0", Forms.resultsFrm.RankedModificationsTabTextBox.Lines(1))

                       ' Carriers of kind 5 at 1, the rest at 0.5: kind 5 is twice as specific.
                       For n As Integer = 1 To 384
                           Form1.intenback(n) = If(Form1.modif(n, Chosen) <> 0, 1, 0.5)
                       Next
                       Form1.CreateRankOutput()
                       Assert.Equal(2.0, Form1.spec(Chosen), 9)
                       Assert.Equal(Chosen, Form1.modrank(1))
                   End Sub)
    End Sub
End Class
