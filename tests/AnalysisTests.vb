Imports ARAN_Files

''' <summary>The layout and the rules of the analysis that both windows rest on.</summary>
Public Class AnalysisTests

    ''' <summary>Loads the layout as Open Slide does, with the file dialog cancelled.</summary>
    Private Shared Sub LoadLayout()
        Forms.SlideScan.Show()
        ' The dialog that comes up is answered with Cancel before Start is called.
        Answer(Press("Cancel"))
        PeptideArray.Start()
    End Sub

    ''' <summary>
    ''' Rows A to P by columns 1 to 24 give the 16 × 24 = 384 peptides, so the first is A1 and the
    ''' last P24; Singles holds -1 at index 0, and kinds are counted from 1.
    ''' </summary>
    <Fact>
    Public Sub LayoutGivesEveryKindASinglePeptideAndFillsTheBoxesInKindOrder()
        OnUiThread(Sub()
                       LoadLayout()
                       Assert.Equal(384, PeptideArray.peptot)
                       Assert.InRange(PeptideArray.modextot, 13, 100)
                       Assert.Equal(PeptideArray.modextot, PeptideArray.modtot)
                       Assert.Equal("A1", PeptideArray.namestuff(1, 1))
                       Assert.Equal("P24", PeptideArray.namestuff(384, 1))
                       Assert.Equal("", PeptideArray.namestuff(1, 4))
                       Assert.Equal(-1, PeptideArray.Singles(0))
                       ' Each kind's single peptide must name that kind in column 3 and carry no
                       ' other kind, and the analysis box lists the kinds at the same indices,
                       ' leaving item 0 for something else.
                       For k As Integer = 1 To PeptideArray.modextot
                           Dim SinglePeptide As Integer = PeptideArray.Singles(k)
                           Assert.Equal(PeptideArray.modextype(k), PeptideArray.namestuff(SinglePeptide, 3))
                           Assert.Equal(1, Enumerable.Range(1, PeptideArray.modextot).Where(Function(j) PeptideArray.modif(SinglePeptide, j) <> 0).Count())
                           Assert.Equal(PeptideArray.modextype(k), Forms.resultsFrm.ModForAnalysisBox.Items(k))
                       Next
                       Assert.Equal(PeptideArray.modextot + 1, Forms.resultsFrm.mod3Box.Items.Count)
                       ' At least one peptide has no kind name, and at least one has text in
                       ' column 6.
                       Assert.Contains(Enumerable.Range(1, 384), Function(n) PeptideArray.namestuff(n, 3) = "")
                       Assert.Contains(Enumerable.Range(1, 384), Function(n) PeptideArray.namestuff(n, 6) <> "")
                   End Sub)
    End Sub

    <Fact>
    Public Sub NormSetsBothLevelsToTheMedianIntensity()
        OnUiThread(Sub()
                       LoadLayout()
                       ' A shuffled 0 to 383 thousandths: the median of an even count is the mean of the middle two.
                       For n As Integer = 1 To 384
                           ' Because 7 and 384 share no factor, n × 7 mod 384 takes each value
                           ' from 0 to 383 once; the middle two, 191 and 192, average 191.5, which
                           ' gives 0.1915.
                           PeptideArray.inten(n) = ((n * 7) Mod 384) / 1000
                       Next
                       PeptideArray.norm()
                       Assert.Equal(0.1915, PeptideArray.background, 9)
                       Assert.Equal(PeptideArray.background, PeptideArray.tempbackground)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RankingPutsTheHighestFirstKeepsTiesInOrderAndGivesZeroForAZeroDivisor()
        OnUiThread(Sub()
                       LoadLayout()
                       Dim Chosen As Integer = 5
                       ' Lists the peptides whose modif entry for kind k is non-zero.
                       Dim Carriers = Function(k As Integer) Enumerable.Range(1, 384).Where(Function(n) PeptideArray.modif(n, k) <> 0).ToList()

                       ' Only kind 5's single peptide shows: no kind has a non-zero average without it.
                       For n As Integer = 1 To 384
                           PeptideArray.intenback(n) = If(n = PeptideArray.Singles(Chosen), 1, 0)
                       Next
                       PeptideArray.CreateRankOutput()
                       ' With every spec at 0, the tie leaves modrank in plain kind order 1, 2, 3
                       ' and so on, while modrankbk and modranksingle still put kind 5 first.
                       Assert.All(Enumerable.Range(1, PeptideArray.modextot), Sub(k) Assert.Equal(0.0, PeptideArray.spec(k)))
                       Assert.Equal(Enumerable.Range(1, PeptideArray.modextot), PeptideArray.modrank.Skip(1))
                       Assert.Equal(Chosen, PeptideArray.modrankbk(1))
                       ' spec2 for kind 5 is the carriers' mean: one carrier at 1 and the rest at
                       ' 0, so 1 over their count.
                       Assert.Equal(1.0 / Carriers(Chosen).Count, PeptideArray.spec2(Chosen), 9)
                       Assert.Equal(New Integer() {Chosen, 1, 2, 3}, PeptideArray.modranksingle.Skip(1).Take(4))
                       Dim Sep As Char = Forms.SlideScan.listsep
                       Dim Peptides() As String = Forms.resultsFrm.RankedPeptideTextBox.Lines
                       ' The first text line is skipped; rank 1 is kind 5's single peptide, and
                       ' rank 2 is peptide 1, A1, which comes first among the zeros by number.
                       Assert.StartsWith("1" & Sep & PeptideArray.Singles(Chosen) & Sep, Peptides(1))
                       Assert.StartsWith("2" & Sep & "1" & Sep & "A1" & Sep, Peptides(2))
                       Assert.StartsWith("1" & Sep & PeptideArray.modextype(1) & Sep & " 0", Forms.resultsFrm.RankedModificationsTabTextBox.Lines(1))

                       ' Carriers of kind 5 at 1, the rest at 0.5: kind 5 is twice as specific.
                       For n As Integer = 1 To 384
                           PeptideArray.intenback(n) = If(PeptideArray.modif(n, Chosen) <> 0, 1, 0.5)
                       Next
                       PeptideArray.CreateRankOutput()
                       ' A carrier average of 1 over the others' 0.5 gives 2 for kind 5, which
                       ' then leads modrank.
                       Assert.Equal(2.0, PeptideArray.spec(Chosen), 9)
                       Assert.Equal(Chosen, PeptideArray.modrank(1))
                   End Sub)
    End Sub
End Class
