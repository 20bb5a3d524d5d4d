Imports System.IO

''' <summary>
''' The array layout (which peptide sits on each spot, and its modifications) and the analysis that
''' SlideScan and resultsFrm share. Peptides and modification kinds are numbered from 1; index 0 of
''' every array is unused.
''' </summary>
Module PeptideArray
    Public peptot As Integer 'number of peptides on one half of the slide
    Public namestuff(,) As String 'Location, Name, Mod 1 to Mod 4 of each peptide, empty where there is no mark
    Public modextot As Integer 'number of modification kinds
    Public modtot As Integer 'the same count
    Public modextype() As String 'the kinds, in the order they first appear in the layout
    Public modif(,) As Integer 'non-zero where peptide n carries kind k
    Public Singles() As Integer 'the peptide whose only mark is kind k, -1 where there is none
    Public inten(), intenback() As Double 'normalised intensity of each peptide, and the part of it above background
    Public background, tempbackground As Double 'the level in use, and the one being edited
    Public data_loaded As Boolean
    Public spec(), spec2() As Double 'specificity factor and average intensity of each kind
    Public modrank(), modrankbk(), modranksingle() As Integer 'kinds by spec, by spec2 and by single peptide intensity

    ''' <summary>
    ''' Loads the array layout the first time, then lets the user pick a slide image.
    ''' </summary>
    Public Sub Start()
        If Not SlideScan.F_ArrayLoaded Then
            LoadArray(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ArrayLayout.csv"))
            ' Box index k stands for kind k; the first item chooses none.
            For Each Box As ComboBox In {resultsFrm.ModForAnalysisBox, resultsFrm.ModForReactivityBox, resultsFrm.mod1Box, resultsFrm.mod2Box, resultsFrm.mod3Box}
                Box.Items.Add("None")
                Box.Items.AddRange(modextype.Skip(1).ToArray())
            Next
            SlideScan.F_ArrayLoaded = True
        End If
        SlideScan.open_scan()
    End Sub

    ''' <summary>
    ''' Reads the layout file: a header line, then one line per spot in spot order with the columns
    ''' Location, Name, Mod 1, Mod 2, Mod 3, Mod 4.
    ''' </summary>
    Private Sub LoadArray(ByVal FileName As String)
        Dim Lines() As String = File.ReadAllLines(FileName)
        Dim Kinds As New List(Of String)
        peptot = Lines.Length - 1
        ReDim namestuff(peptot, 6), inten(peptot), intenback(peptot)
        For n As Integer = 1 To peptot
            Dim Fields() As String = Lines(n).Split(","c)
            For f As Integer = 1 To 6
                namestuff(n, f) = Fields(f - 1)
                If f > 2 AndAlso Fields(f - 1) <> "" AndAlso Not Kinds.Contains(Fields(f - 1)) Then Kinds.Add(Fields(f - 1))
            Next
        Next
        modextot = Kinds.Count
        modtot = modextot
        modextype = (New String() {""}).Concat(Kinds).ToArray()
        ReDim modif(peptot, modextot), Singles(modextot), spec(modextot), spec2(modextot)
        For k As Integer = 0 To modextot
            Singles(k) = -1
        Next
        For n As Integer = 1 To peptot
            Dim Marks As New List(Of Integer)
            For f As Integer = 3 To 6
                If namestuff(n, f) <> "" Then Marks.Add(Kinds.IndexOf(namestuff(n, f)) + 1)
            Next
            For Each k As Integer In Marks
                modif(n, k) = 1
            Next
            If Marks.Count = 1 AndAlso Singles(Marks(0)) = -1 Then Singles(Marks(0)) = n
        Next
    End Sub

    Public Function Getpath(ByVal FileName As String) As String
        Return Path.GetDirectoryName(FileName) & Path.DirectorySeparatorChar
    End Function

    Public Function GetFileName(ByVal FileName As String) As String
        Return Path.GetFileNameWithoutExtension(FileName)
    End Function

    ''' <summary>
    ''' The automatic background level: the median intensity over all peptides.
    ''' </summary>
    Public Function AutomaticBackground() As Double
        Dim Sorted() As Double = inten.Skip(1).Take(peptot).OrderBy(Function(v) v).ToArray()
        Return (Sorted((peptot - 1) \ 2) + Sorted(peptot \ 2)) / 2
    End Function

    Public Sub norm()
        background = AutomaticBackground()
        tempbackground = background
    End Sub

    ''' <summary>
    ''' Ranks the modification kinds and fills the two ranked tables of the Raw Data tab from
    ''' intenback. Ties keep kind order (and peptide order in the peptide table).
    ''' </summary>
    Public Sub CreateRankOutput()
        Dim SingleIntensity(modextot) As Double
        For k As Integer = 1 To modextot
            Dim WithSum As Double = 0, WithoutSum As Double = 0
            Dim WithCount As Integer = 0, WithoutCount As Integer = 0
            For n As Integer = 1 To peptot
                If modif(n, k) <> 0 Then
                    WithSum += intenback(n)
                    WithCount += 1
                Else
                    WithoutSum += intenback(n)
                    WithoutCount += 1
                End If
            Next
            spec2(k) = WithSum / WithCount
            Dim WithoutAverage As Double = WithoutSum / WithoutCount
            spec(k) = If(WithoutAverage = 0, 0, spec2(k) / WithoutAverage)
            If Singles(k) <> -1 Then SingleIntensity(k) = intenback(Singles(k))
        Next
        modrank = RankKinds(spec)
        modrankbk = RankKinds(spec2)
        modranksingle = RankKinds(SingleIntensity)

        Dim sep As Char = SlideScan.listsep
        Dim TempString As String = "Rank" & sep & "Peptide No." & sep & "Location" & sep & "Name" & sep & "Mod 1" & sep & "Mod 2" & sep & "Mod 3" & sep & "Mod 4" & sep & "Intensity above background" & vbCrLf
        Dim Rank As Integer = 0
        For Each n As Integer In Enumerable.Range(1, peptot).OrderByDescending(Function(p) intenback(p))
            Rank += 1
            TempString += Format(Rank, "") & sep & Format(n, "")
            For f As Integer = 1 To 6
                TempString += sep & namestuff(n, f)
            Next
            TempString += sep & Str$(intenback(n)) & vbCrLf
        Next
        resultsFrm.RankedPeptideTextBox.Text = TempString

        TempString = "Rank" & sep & "Modification" & sep & "Specificity factor" & sep & "Average intensity" & sep & "Single peptide intensity" & vbCrLf
        For Rank = 1 To modextot
            Dim k As Integer = modrank(Rank)
            TempString += Format(Rank, "") & sep & modextype(k) & sep & Str$(spec(k)) & sep & Str$(spec2(k)) & sep & Str$(SingleIntensity(k)) & vbCrLf
        Next
        resultsFrm.RankedModificationsTabTextBox.Text = TempString
    End Sub

    ''' <summary>
    ''' The kinds 1 to modextot ordered by value, highest first, at indexes 1 to modextot.
    ''' </summary>
    Private Function RankKinds(ByVal Values() As Double) As Integer()
        Return (New Integer() {0}).Concat(Enumerable.Range(1, modextot).OrderByDescending(Function(k) Values(k))).ToArray()
    End Function
End Module
