Option Strict On
Option Explicit On 

Imports System.IO
Imports System.Drawing.Drawing2D
''' <summary>
''' Shows one chromosome for affected (left) and unaffected (right) relatives in one of five views
''' chosen by ThisJob. Every view draws from CurrentSNPs.
''' </summary>
Public Class Stats

    Private UseError As Boolean
    Private Chromosome As Integer
    'Altered for version 4.0007
    'cutoff is the number of SNPs in a raw to trigger a block.
    Private intCutOff As Integer = 4
    ''' <summary>
    ''' The run length, in SNPs, at which a line in the homozygous view reaches full width. Ctrl+C
    ''' changes it.
    ''' </summary>
    Private intDeflection As Integer = 300
    Private blnShowBlock As Boolean
    Private blnShowRun As Boolean
    Private Stat_Array() As Integer
    Private AllSNPs()() As SNP
    Private CurrentSNPs() As SNP
    Private col As Collection
    Private sngChr_Len As Double
    Private sngChr_Start As Double
    Private dProd As Double
    Private intFirst As Integer
    Private AffectedIDs() As Integer
    Private UnAffectedIDs() As Integer
    Private intQuota(,) As Integer

    'Buttons
    Private btmA As Bitmap
    Private btmU As Bitmap
    Private ThisJob As frmChromosome.SNPJob
    Private ThisChromo As Integer
    Private ThisCentromere As Single
    Private CentromereOf As Func(Of Integer, Single)
    Private ThisAffected As Integer
    Private ThisUnaffected As Integer

    Private ThispCommon As Pen
    Private Thisprare As Pen
    Private thispHetero As Pen
    Private thispNoCall As Pen
    Private blnMegabase As Boolean
    Private IgnoreKeys As Boolean

#Region "Constructor."
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub New(ByVal SNPs()() As SNP, ByVal Chromo As Integer, ByVal Centromere As Func(Of Integer, Single), ByVal Affected As Integer, ByVal Unaffected As Integer, ByVal pCommon As Pen, ByVal prare As Pen, ByVal pHetero As Pen, ByVal pNoCall As Pen, ByVal intFounder As Integer, ByVal dP As Double, ByVal Job As frmChromosome.SNPJob, ByVal CutOff As Integer, ByVal ShowBlock As Boolean, ByVal Megabase As Boolean, ByVal ShowRun As Boolean, ByVal bKey As Boolean, ByVal PicHeight As Integer, ByVal AffectedID() As Integer, ByVal UnAffectedID() As Integer)
        Me.New()

        'Now adjust the picture box to fit the orginal view, depending on the size.
        Me.Height += PicHeight - Me.picAffected.Height
        IgnoreKeys = Not bKey
        ' Data are read from index Chromo as passed, so 25 shows that slot's SNPs. Chromosome
        ' below is set to 23, and that is the index key navigation and the saved region use.
        CurrentSNPs = SNPs(Chromo)
        AllSNPs = SNPs
        Dim strChromo As String

        If Chromo = 25 Then
            Chromosome = 23
            strChromo = "X"
        ElseIf Chromo = 23 Then
            Chromosome = Chromo
            strChromo = "X"
        Else
            Chromosome = Chromo
            strChromo = Chromo.ToString()
        End If

        Stat_Array = Nothing
        intCutOff = CutOff
        blnShowBlock = ShowBlock
        blnShowRun = ShowRun
        ThisJob = Job
        blnMegabase = Megabase
        ThisAffected = Affected
        ThisUnaffected = Unaffected
        ' Quota sizes its table from these IDs and reads CurrentSNPs, so both must be set before
        ' the Quota calls below.
        AffectedIDs = AffectedID
        UnAffectedIDs = UnAffectedID
        If Job = frmChromosome.SNPJob.Patient Then
            'Get the quota of the current chromosome.
            intQuota = Quota(Chromosome)
            Me.Text = "Homozygous regions on " & strChromo

        ElseIf Job = frmChromosome.SNPJob.HeteroSNP Then
            Me.Text = "Heterozygous SNPs on " & strChromo & "."
            intQuota = Quota(Chromosome)

        ElseIf Job = frmChromosome.SNPJob.NoCallSNP Then
            Me.Text = "'NoCall' SNPs on " & strChromo & "."
            intQuota = Quota(Chromosome)

        ElseIf Job = frmChromosome.SNPJob.Average Then
            Me.Text = "Heterozygous SNP density on " & strChromo & "."
            intQuota = Quota(Chromosome)

        Else
            Me.Text = "Graphic of Chromosome " & strChromo
            intQuota = Quota(Chromosome)

        End If
        ThisChromo = Chromo
        ThisCentromere = Centromere(Chromo)
        CentromereOf = Centromere
        intFirst = intFounder
        dProd = dP
        Me.StartPosition = FormStartPosition.CenterScreen
        ThispCommon = pCommon
        Thisprare = prare
        thispHetero = pHetero
        thispNoCall = pNoCall


    End Sub
#End Region

#Region "Draw Graphs."
    ''' <summary>
    ''' Stacked bar view. Each pixel row shows common homozygote, heterozygote, rare homozygote and
    ''' no-call tallies, one bar per group.
    ''' </summary>
    Private Sub DrawGraph(ByVal Chromo As Integer, ByVal Centromere As Single, ByVal Affected As Integer, ByVal Unaffected As Integer, ByVal pCommon As Pen, ByVal pRare As Pen, ByVal pHetero As Pen, ByVal pNoCall As Pen)
        btmA = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        btmU = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim gA As Graphics = Graphics.FromImage(btmA)
        Dim gU As Graphics = Graphics.FromImage(btmU)
        Dim intATotals(4) As Integer 'Tally for affected individuals.
        Dim intLast As Integer = -1
        Dim Index As Integer
        Dim imax As Integer
        Dim sngXScaler As Single
        Dim sngYScaler As Single
        Dim sngZ As Single
        'Running tallies for the bar chart. The common homozygotes are at the start,
        'the heterozygotes next, then the rare homozygotes and the no calls at the end, that way
        'consistantly scaled lines can be followed along the bar chart diagonally.
        Dim intACommon As Integer
        Dim intAHetero As Integer
        Dim intARare As Integer
        Dim intANoCall As Integer
        Dim intUCommon As Integer
        Dim intUHetero As Integer
        Dim intURare As Integer
        Dim intUNoCall As Integer
        Dim thisSNP As SNP
        Dim intPostion As Integer
        Dim intUT(4) As Integer 'Tally for Unaffected individuals.

        sngXScaler = Me.picAffected.Width
        sngYScaler = Me.picAffected.Height
        If Chromo = 25 Then
            Chromo = 23

        End If
        If CurrentSNPs.Length = 0 Then
            MsgBox("Data for this chromosome.", MsgBoxStyle.Information, "No data")
            Exit Sub
        Else
            'Adjust the length so that the number of pixels equals the number of pixels on the Y axis (Height)
            'this will ensure that both graphs are drawn to the same relative scale.
            If blnMegabase Then
                sngChr_Start = CurrentSNPs(0).Mb_Distance
                sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
            Else
                sngChr_Start = CurrentSNPs(0).cM_Distance
                sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance
            End If
            ' Row 8 holds the pixel row each tally set is drawn on. Distances up to the last SNP's
            ' give rows 0 to Height, so Height+1 slots are enough as long as distances are not
            ' negative.
            Dim intChart(8, Me.picAffected.Height) As Integer
            'Now go to all the snps on the chromosome and draw a line.
            For Each thisSNP In CurrentSNPs
                'Find the place the snp has on the graph.
                If blnMegabase Then
                    ' The row is the SNP's distance over the last SNP's distance, times the
                    ' height, measured from zero rather than from the first SNP. A SNP at 50 cM,
                    ' where the last SNP is at 200 cM, lands on row 136 of 542 because CInt rounds
                    ' 135.5 to the even 136.
                    intPostion = CInt(sngYScaler * thisSNP.Mb_Distance / sngChr_Len)

                Else
                    intPostion = CInt(sngYScaler * thisSNP.cM_Distance / sngChr_Len)

                End If
                ' Several SNPs can map to one pixel row, and their tallies add up until the row
                ' changes. What is stored here is what was gathered before the current SNP, placed
                ' at the current SNP's row. Columns 0-3 and 4-7 are running sums, so 6 common, 2
                ' heterozygous, 1 rare and 1 no call are stored as 6, 8, 9, 10, and each colour
                ' runs from one sum to the next.
                If intPostion <> intLast Then
                    'Finished with one SNP, time for the next.
                    intChart(0, Index) = intACommon
                    intChart(1, Index) = intAHetero + intACommon
                    intChart(2, Index) = intARare + intAHetero + intACommon
                    intChart(3, Index) = intARare + intAHetero + intACommon + intANoCall
                    intChart(4, Index) = intUCommon
                    intChart(5, Index) = intUHetero + intUCommon
                    intChart(6, Index) = intURare + intUHetero + intUCommon
                    intChart(7, Index) = intURare + intUHetero + intUCommon + intUNoCall
                    intLast = intPostion
                    intChart(8, Index) = intLast
                    'Find the largest
                    If intChart(3, Index) > intChart(7, Index) Then
                        If imax < intChart(3, Index) Then
                            imax = intChart(3, Index)
                        End If
                    ElseIf imax < intChart(7, Index) Then
                        imax = intChart(7, Index)
                    End If
                    Index += 1
                    intACommon = 0
                    intARare = 0
                    intAHetero = 0
                    intANoCall = 0
                    intUCommon = 0
                    intURare = 0
                    intUHetero = 0
                    intUNoCall = 0

                End If

                'Add the tallies from this snp to the total.
                intATotals = thisSNP.AffectedGenotypeCounts
                intUT = thisSNP.UnAffectedGenotypeCounts
                ' Whichever homozygote is more frequent among the affecteds at this SNP is counted
                ' as the common one. The unaffected tallies follow the same choice, so both panels
                ' colour a given allele alike. Index 0 of the count arrays is not used.
                If intATotals(1) >= intATotals(2) Then
                    intACommon += intATotals(1)
                    intARare += intATotals(2)
                    intAHetero += intATotals(3)
                    intANoCall += intATotals(4)
                    intUCommon += intUT(1)
                    intURare += intUT(2)
                    intUHetero += intUT(3)
                    intUNoCall += intUT(4)
                Else
                    intACommon += intATotals(2)
                    intARare += intATotals(1)
                    intAHetero += intATotals(3)
                    intANoCall += intATotals(4)
                    intUCommon += intUT(2)
                    intURare += intUT(1)
                    intUHetero += intUT(3)
                    intUNoCall += intUT(4)
                End If
            Next thisSNP

            'Now scale the array to the largest.
            sngZ = sngXScaler / imax
            ' imax is the largest total of either group, so both panels share one horizontal
            ' scale. With a width of 178 and imax of 356, sngZ is 0.5, and a row with 40 common
            ' homozygotes gets a 20-pixel segment.
            For Index = 0 To intChart.GetUpperBound(1)
                gA.DrawLine(pCommon, 0, intChart(8, Index), CInt(intChart(0, Index) * sngZ), intChart(8, Index))
                gA.DrawLine(pHetero, CInt(intChart(0, Index) * sngZ), intChart(8, Index), CInt(intChart(1, Index) * sngZ), intChart(8, Index))
                gA.DrawLine(pRare, CInt(intChart(1, Index) * sngZ), intChart(8, Index), CInt(intChart(2, Index) * sngZ), intChart(8, Index))
                gA.DrawLine(pNoCall, CInt(intChart(2, Index) * sngZ), intChart(8, Index), CInt(intChart(3, Index) * sngZ), intChart(8, Index))

                gU.DrawLine(pCommon, 0, intChart(8, Index), CInt(intChart(4, Index) * sngZ), intChart(8, Index))
                gU.DrawLine(pHetero, CInt(intChart(4, Index) * sngZ), intChart(8, Index), CInt(intChart(5, Index) * sngZ), intChart(8, Index))
                gU.DrawLine(pRare, CInt(intChart(5, Index) * sngZ), intChart(8, Index), CInt(intChart(6, Index) * sngZ), intChart(8, Index))
                gU.DrawLine(pNoCall, CInt(intChart(6, Index) * sngZ), intChart(8, Index), CInt(intChart(7, Index) * sngZ), intChart(8, Index))


            Next

        End If
        DrawLines(gA, gU)
        Me.picAffected.Image = btmA
        Me.picUnaffected.Image = btmU
    End Sub
    ''' <summary>
    ''' Density view. Each individual has a column, and each pixel row is shaded by the share of
    ''' that individual's SNPs in the row that are heterozygous: black for none, lighter for more.
    ''' </summary>
    Private Sub AverageGraph(ByVal Chromosome As Integer)
        btmA = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        btmU = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim gA As Graphics = Graphics.FromImage(btmA)
        Dim gU As Graphics = Graphics.FromImage(btmU)
        Dim Counter As Integer
        Dim Individual As Integer
        Dim sng_CellWidth_A As Integer
        Dim sng_CellWidth_U As Integer
        Dim sngX_A As Integer
        Dim sngX_U As Integer
        Dim intLastY As Integer
        Dim Points() As Integer
        Dim Counter2 As Integer
        Dim Int_color As Integer
        Dim IntAL As Integer = AffectedIDs.GetUpperBound(0) + 1
        Dim IntUL As Integer = UnAffectedIDs.GetUpperBound(0) + 1
        Dim sngYScaler As Single = CSng(btmA.Height)
        Dim sngXScaler As Integer = btmA.Width
        Dim Y As Integer
        Dim pC As Pen
        ' This keeps an empty group from dividing by zero; the one cell then takes the whole
        ' width. With 178 pixels and 4 affecteds, CInt rounds 44.5 to 44-pixel cells.
        If IntAL = 0 Then IntAL = 1
        sng_CellWidth_A = CInt(sngXScaler / IntAL)
        If IntUL = 0 Then IntUL = 1
        sng_CellWidth_U = CInt(sngXScaler / IntUL)
        If Chromosome = 25 Then
            Chromosome = 23
        End If
        If CurrentSNPs.Length = 0 Then
            MsgBox("Data for this chromosome.", MsgBoxStyle.Information, "No data")
        ElseIf blnMegabase Then
            sngChr_Start = CurrentSNPs(0).Mb_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
        Else
            sngChr_Start = CurrentSNPs(0).cM_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance
        End If

        ReDim Points(btmA.Height)
        Counter = 1
        For Each Individual In AffectedIDs
            'reset the HetCountArray
            For Counter2 = 0 To btmA.Height - 1
                ' -1 marks a row that holds no SNP.
                Points(Counter2) = -1
            Next

            'Fill in the array
            For Counter2 = 0 To CurrentSNPs.GetUpperBound(0)
                'Find the place the snp has on the graph.
                If blnMegabase Then
                    Y = CInt(sngYScaler * CurrentSNPs(Counter2).Mb_Distance / sngChr_Len)
                Else
                    Y = CInt(sngYScaler * CurrentSNPs(Counter2).cM_Distance / sngChr_Len)
                End If
                'A new pixel row, store the value of the last one.
                If intLastY < Y Then
                    ' The shade is the heterozygous fraction times 765, capped at 255, so a third
                    ' or more heterozygous SNPs gives white. One heterozygote among six SNPs gives
                    ' 127.5, stored as 128.
                    Points(intLastY) = CInt(Int_color * 255 * 3 / Counter)
                    'Cap it at 255
                    If Points(intLastY) > 255 Then Points(intLastY) = 255
                    intLastY = Y
                    Int_color = 0
                    ' Heterozygous is looked up by the individual's ID as text.
                    If CurrentSNPs(Counter2).Heterozygous(Individual.ToString) Then Int_color = 1
                    Counter = 1
                Else
                    If CurrentSNPs(Counter2).Heterozygous(Individual.ToString) Then Int_color += 1
                    Counter += 1
                End If
            Next Counter2

            'Now scan through the array setting the pen color and draw the lines.
            For Counter2 = 3 To btmA.Height - 4
                'Find the avarage of the seven 
                Counter = CInt((Points(Counter2 - 3) + Points(Counter2 - 2) + Points(Counter2 - 1) + Points(Counter2) + Points(Counter2 + 1) + Points(Counter2 + 2) + Points(Counter2 + 3)) / 7)
                ' Counter is a seven-row moving average in which empty rows count as -1 and pull
                ' it down. A row is drawn only when the rounded average is zero or more. The three
                ' rows at each edge are never drawn.
                If Counter > -1 Then
                    pC = New Pen(System.Drawing.Color.FromArgb(Counter, Counter, Counter))
                    gA.DrawLine(pC, sngX_A, Counter2, sngX_A + sng_CellWidth_A, Counter2)
                End If
            Next
            gA.DrawLine(Pens.Black, CSng(sngX_A), 0, CSng(sngX_A), sngYScaler)
            sngX_A += sng_CellWidth_A
            ' intLastY, Int_color and Counter carry row state from SNP to SNP, so they are cleared
            ' before the next individual.
            intLastY = 0
            Int_color = 0
            Counter = 1

        Next
        gA.DrawLine(Pens.Black, CSng(sngX_A), 0, CSng(sngX_A), sngYScaler)

        'Repeat for the unaffecteds.
        For Each Individual In UnAffectedIDs
            'reset the HetCountArray
            For Counter2 = 0 To btmA.Height - 1
                Points(Counter2) = -1
            Next

            'Fill in the array
            For Counter2 = 0 To CurrentSNPs.GetUpperBound(0)
                'Find the place the snp has on the graph.
                If blnMegabase Then
                    Y = CInt(sngYScaler * CurrentSNPs(Counter2).Mb_Distance / sngChr_Len)
                Else
                    Y = CInt(sngYScaler * CurrentSNPs(Counter2).cM_Distance / sngChr_Len)
                End If
                'A new pixel row, store the value of the last one.
                If intLastY < Y Then
                    Points(intLastY) = CInt(Int_color * 255 * 3 / Counter)
                    'Cap it at 255
                    If Points(intLastY) > 255 Then Points(intLastY) = 255
                    intLastY = Y
                    Int_color = 0
                    If CurrentSNPs(Counter2).Heterozygous(Individual.ToString) Then Int_color = 1
                    Counter = 1
                Else
                    If CurrentSNPs(Counter2).Heterozygous(Individual.ToString) Then Int_color += 1
                    Counter += 1
                End If
            Next Counter2

            'Now scan through the array setting the pen color and draw the lines.
            For Counter2 = 3 To btmA.Height - 4
                'Find the avarage of the seven 
                Counter = CInt((Points(Counter2 - 3) + Points(Counter2 - 2) + Points(Counter2 - 1) + Points(Counter2) + Points(Counter2 + 1) + Points(Counter2 + 2) + Points(Counter2 + 3)) / 7)
                If Counter > -1 Then
                    pC = New Pen(System.Drawing.Color.FromArgb(Counter, Counter, Counter))
                    gU.DrawLine(pC, sngX_U, Counter2, sngX_U + sng_CellWidth_U, Counter2)
                End If
            Next Counter2
            gU.DrawLine(Pens.Black, CSng(sngX_U), 0, CSng(sngX_U), sngYScaler)
            sngX_U += sng_CellWidth_U
            intLastY = 0
            Int_color = 0
            Counter = 1

        Next
        gU.DrawLine(Pens.Black, CSng(sngX_U), 0, CSng(sngX_U), sngYScaler)


        Me.picAffected.Image = btmA
        Me.picUnaffected.Image = btmU

    End Sub
    Private Sub DrawLines(ByVal gAffected As Graphics, ByVal gUnaffected As Graphics)
        Dim intLine As Integer
        Dim intTrack As Integer
        Dim sngYScaler As Single = Me.picAffected.Height
        Dim penLines As New Pen(System.Drawing.Color.Black, 2)
        Dim penSmall As New Pen(System.Drawing.Color.Black, 1)
        Dim intYncrm As Integer

        penLines.DashStyle = DashStyle.Dot
        penSmall.DashStyle = DashStyle.Dot

        ' The centromere and grid use the SNP row scale, so ThisCentromere must be in the unit
        ' blnMegabase selects. The 5,000,000 step shows Mb_Distance holds base pairs, so lines
        ' fall every 5 cM or every 5 Mb.
        If blnMegabase Then

            intYncrm = 5000000
        Else

            intYncrm = 5
        End If

        'Mark the centromere.
        intTrack = CInt(sngYScaler * ThisCentromere / sngChr_Len)
        'Draw it here once on each
        gAffected.DrawLine(penLines, 0, intTrack, sngYScaler, intTrack)
        gUnaffected.DrawLine(penLines, 0, intTrack, sngYScaler, intTrack)
        'step through the chromosome, drawing a line every 5 cM (or 5 Mb).
        For intLine = 1 To CInt(sngChr_Len) Step intYncrm
            ' Grid lines start at 1, so they fall at 1, 6, 11 cM, or at 1, 5,000,001 base pairs
            ' and so on.
            intTrack = CInt(sngYScaler * intLine / sngChr_Len)
            gAffected.DrawLine(penSmall, 0, intTrack, sngYScaler, intTrack)
            gUnaffected.DrawLine(penSmall, 0, intTrack, sngYScaler, intTrack)

        Next
    End Sub
    ''' <summary>
    ''' Fills runs whose CommonRun reaches intCutOff. The affected panel gets a full-width band.
    ''' Each unaffected individual gets a column filled only in rows where that person matches the
    ''' first affected individual.
    ''' </summary>
    Private Sub DrawHomoBlock(ByVal Chromo As Integer, ByVal gAffected As Graphics, ByVal gUnaffected As Graphics)
        Dim Counter As Integer
        Dim intY As Integer
        Dim fillBrush As New SolidBrush(System.Drawing.Color.LightBlue)
        Dim Width As Integer
        Dim Floor As Integer
        Dim Start As Integer
        Dim intPos As Integer
        Dim sngYScaler As Single
        Dim Counter2 As Integer
        Dim IDNo As Integer
        Dim Counter4 As Integer
        Dim Ceiling As Integer
        Dim SampleWidth As Integer
        Dim intMatched As Integer
        Dim intCalled As Integer
        Dim Genotype As Integer
        Dim Genotypes() As Integer
        Dim Index As Integer

        ' Width holds the panel width here; it is the width of each fill.
        Width = Me.picAffected.Width
        sngYScaler = Me.picAffected.Height

        If Chromo = 25 Then Chromo = 23

        'Adjust the length so that the number of pixels equals the number of pixels on the Y axis (Height)
        'this will ensure that both graphs are drawn to the same relative scale.
        If blnMegabase Then
            sngChr_Start = CurrentSNPs(0).Mb_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
        Else
            sngChr_Start = CurrentSNPs(0).cM_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance

        End If

        ' This is integer division: 178 pixels shared by 5 unaffecteds gives 35-pixel columns with
        ' 3 pixels spare. With no unaffecteds, SampleWidth stays 0.
        Try
            'find the width of the samples.
            If UnAffectedIDs.Length > 0 Then SampleWidth = Width \ UnAffectedIDs.Length
        Catch ex As Exception

        End Try

        For Counter = CurrentSNPs.GetUpperBound(0) To 0 Step -1
            'Now look for a run at least as long as the cut off.
            If CurrentSNPs(Counter).CommonRun >= intCutOff Then
                'Found a run, draw the results. B2 = affected B1 = unaffected
                'The run might be more compicated, lets find out. Take a snap shot of the data at the
                'first SNP of the run.
                Start = Counter - (CurrentSNPs(Counter).CommonRun - 1)
                ' Start to Floor spans the run. CommonRun is read as the run's length ending at
                ' this SNP, so a value of 5 at index 40 covers SNPs 36 to 40.
                Floor = Counter
                If blnMegabase Then
                    Ceiling = CInt(sngYScaler * CurrentSNPs(Counter - (CurrentSNPs(Counter).CommonRun - 1)).Mb_Distance / sngChr_Len)
                    intY = CInt(sngYScaler * CurrentSNPs(Counter).Mb_Distance / sngChr_Len)
                Else
                    Ceiling = CInt(sngYScaler * CurrentSNPs(Counter - (CurrentSNPs(Counter).CommonRun - 1)).cM_Distance / sngChr_Len)
                    intY = CInt(sngYScaler * CurrentSNPs(Counter).cM_Distance / sngChr_Len)
                End If

                gAffected.FillRectangle(fillBrush, 0, Ceiling, Width, intY - Ceiling)
                'Now cycle through the unaffected
                Index = 0
                ' Each unaffected individual has its own column. An error inside one is swallowed
                ' so the rest are still drawn.
                For Each IDNo In UnAffectedIDs
                    'Check from the bottom up.
                    Try
                        Counter2 = Ceiling
                        intCalled = 0
                        intMatched = 0
                        For Counter4 = Start To Floor

                            If blnMegabase Then
                                intPos = CInt(sngYScaler * CurrentSNPs(Counter4).Mb_Distance / sngChr_Len)
                            Else
                                intPos = CInt(sngYScaler * CurrentSNPs(Counter4).cM_Distance / sngChr_Len)
                            End If
                            ' When the row changes, the finished row is filled for this individual
                            ' only if it had more than 10 SNPs called in both and over 95% of them
                            ' match. 20 called with 19 matching is exactly 0.95 and is not filled;
                            ' 20 of 20 is.
                            If intPos <> Counter2 Then
                                'Finished with one snp, time to move on. But first, analyze it. It has to be at
                                'least 10 in range with affecteds similar.
                                If intCalled > 10 AndAlso intMatched / intCalled > 0.95 Then
                                    'Looks like a good region, put it in the daily doings.
                                    gUnaffected.FillRectangle(fillBrush, SampleWidth * Index, Counter2, SampleWidth, intPos - Counter2)
                                End If
                                Counter2 = intPos
                                intCalled = 0  'The event might not have happened
                                intMatched = 0
                            End If

                            'Analyze the snp. Is it helpful?
                            Genotype = CurrentSNPs(Counter4).GetAffectedGenotypes(0)
                            Genotypes = CurrentSNPs(Counter4).GetUnAffectedGenotypes
                            ' Only codes 1 to 3 count as called; 0 and 4 are left out of both
                            ' counts. The first affected individual's genotype is the reference.
                            ' Index is the position in UnAffectedIDs, so GetUnAffectedGenotypes
                            ' must list individuals in that same order.
                            If Genotype > 0 AndAlso Genotype < 4 AndAlso Genotypes(Index) > 0 AndAlso Genotypes(Index) < 4 Then
                                'Records from both groups. Calculate and save
                                intCalled += 1
                                If Genotype = Genotypes(Index) Then intMatched += 1

                            End If
                        Next
                    Catch ex As Exception

                    End Try
                    Index += 1
                Next

            End If
            'Now add or subtract counter so that the counter is at the floor.
            Counter -= CurrentSNPs(Counter).CommonRun
        Next
    End Sub
    ''' <summary>
    ''' Fills every run whose HomozygousRun reaches intCutOff, on the affected panel only, with no
    ''' comparison against the unaffecteds.
    ''' </summary>
    Private Sub DrawHomoRun(ByVal Chromo As Integer, ByVal gaffected As Graphics)
        Dim Counter As Integer
        Dim intY As Integer
        Dim fillBrush As New SolidBrush(System.Drawing.Color.LightPink)
        Dim Width As Integer
        Dim Start As Integer
        Dim sngYScaler As Single

        Width = Me.picAffected.Width
        sngYScaler = Me.picAffected.Height

        If Chromo = 25 Then
            Chromo = 23

        End If
        If blnMegabase Then
            sngChr_Start = CurrentSNPs(0).Mb_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
        Else
            sngChr_Start = CurrentSNPs(0).cM_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance

        End If

        For Counter = CurrentSNPs.GetUpperBound(0) To 0 Step -1

            'Now look for a run at least as long as the cut off.
            If CurrentSNPs(Counter).HomozygousRun >= intCutOff Then
                'Found a run, draw the results.
                'Take a snap shot of the data at the first SNP of the run.
                If blnMegabase Then
                    Start = CInt(sngYScaler * CurrentSNPs(Counter - (CurrentSNPs(Counter).HomozygousRun - 1)).Mb_Distance / sngChr_Len)
                    intY = CInt(sngYScaler * CurrentSNPs(Counter).Mb_Distance / sngChr_Len)
                Else
                    Start = CInt(sngYScaler * CurrentSNPs(Counter - (CurrentSNPs(Counter).HomozygousRun - 1)).cM_Distance / sngChr_Len)
                    intY = CInt(sngYScaler * CurrentSNPs(Counter).cM_Distance / sngChr_Len)

                End If
                'Draw it irespective of whether or not the the another SNP is in the group

                gaffected.FillRectangle(fillBrush, 0, Start, Width, intY - Start)
            End If
            'Now add or subtract counter so that the counter is at the floor.
            Counter -= CurrentSNPs(Counter).HomozygousRun
        Next

    End Sub
    ''' <summary>
    ''' Homozygous view. Each individual gets vertical lines, one per homozygous stretch, placed
    ''' further right the longer the stretch, drawn over the optional run and block fills.
    ''' </summary>
    Private Sub DrawGraphPatient(ByVal Chromo As Integer, ByVal Centromere As Single)
        btmA = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        btmU = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim gAffected As Graphics = Graphics.FromImage(btmA)
        Dim gUnaffected As Graphics = Graphics.FromImage(btmU)
        Dim sngTemp As Single
        Dim count As Integer
        Dim tally As Integer
        Dim Start As Integer
        Dim sngYScaler As Single
        Dim IDNo As Integer
        Dim Width As Single
        Dim penLine As Pen
        Dim Index As Integer
        Dim Last As Integer
        Dim sngYMax As Single
        Width = Me.picAffected.Width
        ' sngYScaler holds the panel height and is the Y scale for every row here.
        sngYScaler = Me.picAffected.Height
        sngYMax = Me.picAffected.Width - 10 'Real X scale adds 10, thats 2 lines.
        If Chromo = 25 Then
            Chromo = 23

        End If
        'Adjust the length so that the number of pixels equals the number of pixels on the Y axis (Height)
        'this will ensure that both graphs are drawn to the same relative scale.
        If CurrentSNPs.Length = 0 Then
            MsgBox("Data for this chromosome.", MsgBoxStyle.Information, "No data")
            Exit Sub
        Else
            If blnMegabase Then
                sngChr_Start = CurrentSNPs(0).Mb_Distance
                sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
            Else
                sngChr_Start = CurrentSNPs(0).cM_Distance
                sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance

            End If
        End If
        'Altered for development version 4.0007
        'Draw the row("blocks" of homozygousity if requested.
        If blnShowRun Then DrawHomoRun(Chromo, gAffected)
        If blnShowBlock Then DrawHomoBlock(Chromo, gAffected, gUnaffected)


        'end DevV 4.0007
        penLine = New Pen(System.Drawing.Color.Black, 1)
        ' The run and block fills above are drawn first so that these per-individual lines stay
        ' visible on top of them.
        Last = 0
        Index = 0
        tally = 0
        For Each IDNo In AffectedIDs

            For count = 0 To CurrentSNPs.GetUpperBound(0)

                ' A run starts at any SNP that is not heterozygous, grows only on homozygous calls
                ' and ends on a heterozygous one. A SNP that is neither, such as a no call, leaves
                ' tally as it is, so no calls neither lengthen nor break a run.
                If tally > 0 And CurrentSNPs(count).Homozygous(IDNo.ToString) Then
                    tally += 1
                ElseIf tally > 0 And CurrentSNPs(count).Heterozygous(IDNo.ToString) Then
                    'Found a hetero in an ongoing homo. Stop, draw then reset.
                    'OK take the large gulp of breath and DO IT.
                    'Put in a catch here for statistic values below 10

                    If tally > 5 Then
                        ' Only runs of six or more SNPs are drawn when a heterozygote ends them.
                        ' Shorter runs are dropped by resetting tally.
                        If tally > intDeflection Then
                            Index = CInt(sngYMax)
                        Else
                            ' The line's x position grows linearly with run length up to
                            ' intDeflection. With a panel 178 wide, sngYMax is 168, so at the
                            ' default of 300 a run of 150 SNPs is drawn 84 pixels in, and runs
                            ' over 300 sit at sngYMax.
                            Index = CInt(tally * sngYMax / intDeflection)
                        End If

                        tally = 0
                        If blnMegabase Then
                            ' count-1 is the last homozygous SNP before the heterozygote, so the
                            ' line spans from the run's first row to that SNP's row.
                            Last = CInt(sngYScaler * CurrentSNPs(count - 1).Mb_Distance / sngChr_Len)
                        Else
                            Last = CInt(sngYScaler * CurrentSNPs(count - 1).cM_Distance / sngChr_Len)
                        End If
                        gAffected.DrawLine(penLine, Index, Last, Index, Start)
                    Else
                        tally = 0
                    End If
                ElseIf tally = 0 And Not CurrentSNPs(count).Heterozygous(IDNo.ToString) Then
                    'Start the counter here.
                    If blnMegabase Then
                        Start = CInt(sngYScaler * CurrentSNPs(count).Mb_Distance / sngChr_Len)
                    Else
                        Start = CInt(sngYScaler * CurrentSNPs(count).cM_Distance / sngChr_Len)
                    End If
                    tally += 1
                End If
            Next count

            ' A run still open at the end of the chromosome is scaled differently, as
            ' -log10(0.7^tally) out of 20, and has no six-SNP minimum. A run of 50 gives 7.75,
            ' drawn at 65 of 168 pixels. From about 130 SNPs the value passes 20 and the line sits
            ' at sngYMax.
            If tally > 0 Then
                'Need to draw it here.
                sngTemp = -CSng((Math.Log10(Math.Pow(0.7, tally))))
                If sngTemp > 20 Then
                    Index = CInt(20 * sngYMax / 20)
                Else
                    Index = CInt(sngTemp * sngYMax / 20)
                End If
                ' tally is shared by every individual of both groups. Resetting it here means each
                ' individual's scan starts from zero.
                tally = 0
                If blnMegabase Then
                    ' After the For loop, count is one past the upper bound, so count-1 is the
                    ' chromosome's last SNP.
                    Last = CInt(sngYScaler * CurrentSNPs(count - 1).Mb_Distance / sngChr_Len)
                Else
                    Last = CInt(sngYScaler * CurrentSNPs(count - 1).cM_Distance / sngChr_Len)
                End If
                gAffected.DrawLine(penLine, Index, Last, Index, Start)
            End If

        Next


        For Each IDNo In UnAffectedIDs

            For count = 0 To CurrentSNPs.GetUpperBound(0)

                If tally > 0 And CurrentSNPs(count).Homozygous(IDNo.ToString) Then
                    tally += 1
                ElseIf tally > 0 And CurrentSNPs(count).Heterozygous(IDNo.ToString) Then
                    'Found a hetero in an ongoing homo. Stop, draw then reset.
                    'OK take the large gulp of breath and DO IT.
                    'Put in a catch here for statistic values below 10
                    If tally > 5 Then
                        If tally > intDeflection Then
                            Index = CInt(sngYMax)
                        Else
                            Index = CInt(tally * sngYMax / intDeflection)
                        End If
                        tally = 0
                        If blnMegabase Then
                            Last = CInt(sngYScaler * CurrentSNPs(count - 1).Mb_Distance / sngChr_Len)
                        Else
                            Last = CInt(sngYScaler * CurrentSNPs(count - 1).cM_Distance / sngChr_Len)
                        End If
                        gUnaffected.DrawLine(penLine, Index, Last, Index, Start)
                    Else
                        tally = 0
                    End If
                ElseIf tally = 0 And Not CurrentSNPs(count).Heterozygous(IDNo.ToString) Then
                    'Start the counter here.
                    If blnMegabase Then
                        Start = CInt(sngYScaler * CurrentSNPs(count).Mb_Distance / sngChr_Len)
                    Else
                        Start = CInt(sngYScaler * CurrentSNPs(count).cM_Distance / sngChr_Len)
                    End If
                    tally += 1

                End If


            Next count

            If tally > 0 Then
                'Need to draw it here.
                sngTemp = -CSng((Math.Log10(Math.Pow(0.7, tally))))
                If sngTemp > 20 Then
                    Index = CInt(20 * sngYMax / 20)
                Else
                    Index = CInt(sngTemp * sngYMax / 20)
                End If
                tally = 0
                If blnMegabase Then
                    Last = CInt(sngYScaler * CurrentSNPs(count - 1).Mb_Distance / sngChr_Len)
                Else
                    Last = CInt(sngYScaler * CurrentSNPs(count - 1).cM_Distance / sngChr_Len)
                End If
                gUnaffected.DrawLine(penLine, Index, Last, Index, Start)

            End If

        Next
        DrawLines(gAffected, gUnaffected)
        Me.picAffected.Image = btmA
        Me.picUnaffected.Image = btmU
    End Sub
    ''' <summary>
    ''' One column per individual, affecteds on the left panel and unaffecteds on the right. A tick
    ''' crosses the column at each heterozygous SNP's row, with a border line before each column and
    ''' after the last.
    ''' </summary>
    Private Sub DrawHeteroBlock(ByVal Chromosome As Integer)
        btmA = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        btmU = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim gAffected As Graphics = Graphics.FromImage(btmA)
        Dim gUnaffected As Graphics = Graphics.FromImage(btmU)
        Dim sngX_A As Integer
        Dim sngX_U As Integer
        Dim Counter2 As Integer
        Dim IntAL As Integer = AffectedIDs.GetUpperBound(0) + 1
        Dim IntUL As Integer = UnAffectedIDs.GetUpperBound(0) + 1
        Dim intY As Integer
        Dim sngYScaler As Single = CSng(btmA.Height)
        Dim sngXScaler As Integer = btmA.Width
        Dim Sng_CellWidth_A As Integer
        Dim sng_CellWidth_U As Integer
        Dim Individual As Integer

        If IntAL = 0 Then IntAL = 1
        Sng_CellWidth_A = CInt(sngXScaler / IntAL)
        If IntUL = 0 Then IntUL = 1
        sng_CellWidth_U = CInt(sngXScaler / IntUL)
        If Chromosome = 25 Then
            Chromosome = 23
        End If
        If CurrentSNPs.Length = 0 Then
            MsgBox("Data for this chromosome.", MsgBoxStyle.Information, "No data")
            Exit Sub
        End If
        If blnMegabase Then
            sngChr_Start = CurrentSNPs(0).Mb_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
        Else
            sngChr_Start = CurrentSNPs(0).cM_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance
        End If

        'Altered for development version 4.0007
        'Draw the row("blocks of homozygousity if requested.
        If blnShowRun Then DrawHomoRun(Chromosome, gAffected)
        If blnShowBlock Then DrawHomoBlock(Chromosome, gAffected, gUnaffected)
        'End DevV 4.0007

        For Each Individual In AffectedIDs

            'Fill in the array
            For Counter2 = 0 To CurrentSNPs.GetUpperBound(0)
                If CurrentSNPs(Counter2).Heterozygous(Individual.ToString) = True Then
                    If blnMegabase Then
                        intY = CInt(sngYScaler * CurrentSNPs(Counter2).Mb_Distance / sngChr_Len)
                    Else
                        intY = CInt(sngYScaler * CurrentSNPs(Counter2).cM_Distance / sngChr_Len)
                    End If
                    'Found a start point now draw the line.
                    gAffected.DrawLine(Pens.Black, sngX_A, intY, sngX_A + Sng_CellWidth_A, intY)
                End If
            Next
            gAffected.DrawLine(Pens.Black, CSng(sngX_A), 0, CSng(sngX_A), sngYScaler)
            sngX_A += Sng_CellWidth_A
        Next
        gAffected.DrawLine(Pens.Black, CSng(sngX_A), 0, CSng(sngX_A), sngYScaler)

        'Repeat for the unaffecteds.
        For Each Individual In UnAffectedIDs
            'Fill in the array
            For Counter2 = 0 To CurrentSNPs.GetUpperBound(0)
                If CurrentSNPs(Counter2).Heterozygous(Individual.ToString) = True Then
                    If blnMegabase Then
                        intY = CInt(sngYScaler * CurrentSNPs(Counter2).Mb_Distance / sngChr_Len)
                    Else
                        intY = CInt(sngYScaler * CurrentSNPs(Counter2).cM_Distance / sngChr_Len)
                    End If
                    'Found a start point now draw the line.
                    gUnaffected.DrawLine(Pens.Black, sngX_U, intY, sngX_U + sng_CellWidth_U, intY)
                End If
            Next

            gUnaffected.DrawLine(Pens.Black, CSng(sngX_U), 0, CSng(sngX_U), sngYScaler)
            sngX_U += sng_CellWidth_U

        Next
        gUnaffected.DrawLine(Pens.Black, CSng(sngX_U), 0, CSng(sngX_U), sngYScaler)

        Me.picAffected.Image = btmA
        Me.picUnaffected.Image = btmU

    End Sub
    ''' <summary>
    ''' Same layout as the heterozygous view, with a tick at each no-call SNP.
    ''' </summary>
    Private Sub DrawNoCallsBlock(ByVal Chromosome As Integer)
        btmA = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        btmU = New Bitmap(Me.picAffected.Width, Me.picAffected.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim gAffected As Graphics = Graphics.FromImage(btmA)
        Dim gUnaffected As Graphics = Graphics.FromImage(btmU)
        Dim sngX_A As Integer
        Dim sngX_U As Integer
        Dim Counter2 As Integer
        Dim IntAL As Integer = AffectedIDs.GetUpperBound(0) + 1
        Dim IntUL As Integer = UnAffectedIDs.GetUpperBound(0) + 1
        Dim intY As Integer
        Dim sngYScaler As Single = CSng(btmA.Height)
        Dim sngXScaler As Integer = btmA.Width
        Dim Sng_CellWidth_A As Integer
        Dim sng_CellWidth_U As Integer
        Dim Individual As Integer

        If IntAL = 0 Then IntAL = 1
        Sng_CellWidth_A = CInt(sngXScaler / IntAL)
        If IntUL = 0 Then IntUL = 1
        sng_CellWidth_U = CInt(sngXScaler / IntUL)
        If Chromosome = 25 Then
            Chromosome = 23
        End If
        If CurrentSNPs.Length = 0 Then
            MsgBox("Data for this chromosome.", MsgBoxStyle.Information, "No data")
            Exit Sub
        End If
        If blnMegabase Then
            sngChr_Start = CurrentSNPs(0).Mb_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
        Else
            sngChr_Start = CurrentSNPs(0).cM_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance
        End If

        'Altered for development version 4.0007
        'Draw the row("blocks of homozygousity if requested.
        If blnShowRun Then DrawHomoRun(Chromosome, gAffected)
        If blnShowBlock Then DrawHomoBlock(Chromosome, gAffected, gUnaffected)
        'End DevV 4.0007

        For Each Individual In AffectedIDs

            'Fill in the array
            For Counter2 = 0 To CurrentSNPs.GetUpperBound(0)
                If CurrentSNPs(Counter2).NoCall(Individual.ToString) Then
                    'Found a start point now draw the line.
                    If blnMegabase Then
                        intY = CInt(sngYScaler * CurrentSNPs(Counter2).Mb_Distance / sngChr_Len)
                    Else
                        intY = CInt(sngYScaler * CurrentSNPs(Counter2).cM_Distance / sngChr_Len)
                    End If
                    gAffected.DrawLine(Pens.Black, sngX_A, intY, sngX_A + Sng_CellWidth_A, intY)
                End If
            Next
            gAffected.DrawLine(Pens.Black, CSng(sngX_A), 0, CSng(sngX_A), sngYScaler)
            sngX_A += Sng_CellWidth_A
        Next
        gAffected.DrawLine(Pens.Black, CSng(sngX_A), 0, CSng(sngX_A), sngYScaler)

        For Each Individual In UnAffectedIDs

            'Fill in the array
            For Counter2 = 0 To CurrentSNPs.GetUpperBound(0)
                If CurrentSNPs(Counter2).NoCall(Individual.ToString) = True Then
                    'Found a start point now draw the line.
                    If blnMegabase Then
                        intY = CInt(sngYScaler * CurrentSNPs(Counter2).Mb_Distance / sngChr_Len)
                    Else
                        intY = CInt(sngYScaler * CurrentSNPs(Counter2).cM_Distance / sngChr_Len)
                    End If
                    gUnaffected.DrawLine(Pens.Black, sngX_U, intY, sngX_U + sng_CellWidth_U, intY)
                End If
            Next

            gUnaffected.DrawLine(Pens.Black, CSng(sngX_U), 0, CSng(sngX_U), sngYScaler)
            sngX_U += sng_CellWidth_U

        Next
        gUnaffected.DrawLine(Pens.Black, CSng(sngX_U), 0, CSng(sngX_U), sngYScaler)

        Me.picAffected.Image = btmA
        Me.picUnaffected.Image = btmU

    End Sub
#Region "Save dialog tool."
    Private Sub picAffected_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picAffected.MouseUp

        Dim Higher As Integer
        Dim lower As Integer
        Dim ML As Integer
        Dim Counter As Integer
        Dim dMouse As Double
        Dim dDistalH_bp As Double
        Dim dDistalL_bp As Double
        Dim dDistalH_cM As Double
        Dim dDistalL_cM As Double
        Dim blnHTML As Boolean
        Dim ChrIDA As String
        Dim Str_Href As String
        Dim Str_GoldPathe As String
        Dim FileName As String
        Dim streamer As StreamWriter
        Dim IdNo As Integer
        Dim Chr_String As String
        Dim Str_GoldPathed As String
        Dim blnRecord As Boolean
        Dim TempS As String
        Dim TempE As String

        'Ask for the file the SNPs of the selected region are saved to.
        FileName = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save SNP data.", "Tab delimited file (*.txt)|*.txt|Web page (*.htm)|*.htm")
        If FileName = "Cancel" Or FileName = "" Then Return
        Try
            ' The name must end in ".htm" exactly, in any case; ".html" is written as plain text.
            ' HTML output goes first to a ".tmp" file, which WebPage turns into the page and which
            ' is then deleted.
            If FileName.ToLower.LastIndexOf(".htm") = FileName.Length - 4 Then
                blnHTML = True
                streamer = New StreamWriter(FileName & ".tmp", False)

            Else
                blnHTML = False
                streamer = New StreamWriter(FileName, False)
            End If
        Catch ex As Exception
            MsgBox("Could not open the file.", MsgBoxStyle.Information, "File error")
            Exit Sub
        End Try

        If Chromosome = 25 Then
            Chromosome = 23

        End If
        If CurrentSNPs.Length = 0 Then
            MsgBox("Data for this chromosome.", MsgBoxStyle.Information, "No data")
            streamer.Close()
            Exit Sub
        End If
        If blnMegabase Then
            sngChr_Start = CurrentSNPs(0).Mb_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).Mb_Distance
        Else
            sngChr_Start = CurrentSNPs(0).cM_Distance
            sngChr_Len = CurrentSNPs(CurrentSNPs.GetUpperBound(0)).cM_Distance

        End If
        If blnMegabase Then
            ' This reverses the drawing scale: clicking row 271 of 542 on a chromosome whose last
            ' SNP is at 200 cM gives 100 cM.
            dMouse = e.Y * sngChr_Len / CType(sender, PictureBox).Height
            'Search for the first value in Lowest to Highest order above the mouse up point.
            For Counter = 1 To CurrentSNPs.GetUpperBound(0)
                ' The search starts at index 1 and stops at the first SNP past the click. If none
                ' is past it, Counter ends one beyond the upper bound.
                If CurrentSNPs(Counter).Mb_Distance > dMouse Then
                    ' Higher is the first SNP of the homozygous run that ends at the found SNP.
                    Higher = Counter - (CurrentSNPs(Counter).HomozygousRun - 1)

                    'This may not be the top of that run. Check to top here and step up to the top which might
                    'be this snp again (true, a single). The top is the last snp (lowest) resulting in an n of 0.
                    'So as the Run is reporting one short (from the home run array), step back 1 from that and that
                    'can be the top of the run.

                    'Now adjust that the the bottom of the block.
                    For ML = Counter To CurrentSNPs.GetUpperBound(0)
                        ' lower becomes the SNP before the first one, from the found SNP on, whose
                        ' HomozygousRun is 0.
                        If CurrentSNPs(ML).HomozygousRun = 0 Then
                            lower = ML - 1
                            Exit For
                        End If

                    Next
                    Exit For
                End If
            Next
            ' If lower is still 0, the region falls back to the SNP before Counter and the one
            ' above it. When the click was past the last SNP, that gives the last two SNPs.
            If lower = 0 Then

                lower = Counter - 1
                Higher = lower - 1
            End If
        Else
            dMouse = e.Y * sngChr_Len / CType(sender, PictureBox).Height

            'Search for the first value in Lowest to Highest order above the mouse up point.
            For Counter = 1 To CurrentSNPs.GetUpperBound(0)
                If CurrentSNPs(Counter).cM_Distance > dMouse Then
                    Higher = Counter - (CurrentSNPs(Counter).HomozygousRun - 1)

                    'This may not be the top of that run. Check to top here and step up to the top which might
                    'be this snp again (true, a single). The top is the last snp (lowest) resulting in an n of 0.
                    'So as the Run is reporting one short (from the home run array), step back 1 from that and that
                    'can be the top of the run.

                    'Now adjust that the the bottom of the block.
                    For ML = Counter To CurrentSNPs.GetUpperBound(0)
                        If CurrentSNPs(ML).HomozygousRun = 0 Then
                            lower = ML - 1
                            Exit For
                        End If

                    Next ML
                    Exit For
                End If
            Next
            If lower = 0 Then
                lower = Counter - 1
                Higher = lower - 1
            End If
        End If
        ' The right button widens the region by one SNP at each end, within the array bounds. The
        ' left button trims it instead, to where the affecteds stay homozygous.
        If e.Button = MouseButtons.Right Then
            'OK what to do? go down 1 on the lower and up 1 on the higher, both
            'in the bp and cM ranges.
            If Higher > 0 Then Higher -= 1
            If lower < CurrentSNPs.GetUpperBound(0) Then lower += 1
            dDistalH_bp = CurrentSNPs(Higher).Mb_Distance
            dDistalL_bp = CurrentSNPs(lower).Mb_Distance
            dDistalH_cM = CurrentSNPs(Higher).cM_Distance
            dDistalL_cM = CurrentSNPs(lower).cM_Distance

        ElseIf e.Button = MouseButtons.Left Then
            ' The list is ":" followed by each affected ID. HomozygousIndividuals returns what
            ' remains of it, and the first SNP where nothing remains becomes the boundary.
            Dim strIndividuals As String = ""
            For Each IdNo In AffectedIDs
                strIndividuals &= ":" & IdNo
            Next
            'Do the higher, from within the array: a heterozygous last SNP puts Higher one past it.
            ML = 0
            For Counter = Math.Min(Higher, CurrentSNPs.GetUpperBound(0)) To 0 Step -1
                'Analyse Affecteds
                strIndividuals = CurrentSNPs(Counter).HomozygousIndividuals(strIndividuals)
                'Probes showing heterozygotes are remove, probes with only sameness remain
                If strIndividuals.Length = 0 Then
                    ML = Counter
                    Exit For
                End If
            Next
            Higher = ML
            ' If the lower scan never empties the list, the region runs to the last SNP.
            ML = CurrentSNPs.GetUpperBound(0)
            'Now do the lower
            strIndividuals = ""
            For Each IdNo In AffectedIDs
                strIndividuals &= ":" & IdNo
            Next
            For Counter = lower To ML
                'Analyse Affecteds
                strIndividuals = CurrentSNPs(Counter).HomozygousIndividuals(strIndividuals)
                'Probes showing heterozygotes are remove, probes with only sameness remain
                If strIndividuals.Length = 0 Then
                    ML = Counter
                    Exit For
                End If
            Next

            lower = ML

            dDistalH_bp = CurrentSNPs(Higher).Mb_Distance
            dDistalL_bp = CurrentSNPs(lower).Mb_Distance
            dDistalH_cM = CurrentSNPs(Higher).cM_Distance
            dDistalL_cM = CurrentSNPs(lower).cM_Distance
        End If

        TempS = ""
        TempE = ""
        ChrIDA = ""
        blnRecord = False
        Str_GoldPathe = ""
        Chr_String = Chromosome.ToString
        If Chr_String = "23" Then Chr_String = "X"
        ' "N" groups digits and adds two decimals in the current culture, so 1234567 becomes
        ' "1,234,567.00" under en-US; only the page title uses it. The links and the text lines use
        ' "F0", which gives "1234567".
        ChrIDA = "chr" & Chr_String & ":" & dDistalH_bp.ToString("N") & "-" & dDistalL_bp.ToString("N")
        Str_Href = "<a href = 'http://www.ensembl.org/Homo_sapiens/contigview?chr=" & Chr_String & "&Region=&start=" & dDistalH_bp.ToString("F0") & "&end=" & dDistalL_bp.ToString("F0") & "' target = _blank>Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & Chr_String & "&Region=&start=" & dDistalH_bp.ToString("F0") & "&end=" & dDistalL_bp.ToString("F0") & "</a>"
        Str_GoldPathed = "<a href = 'http://genome.ucsc.edu/cgi-bin/hgTracks' target = _blank>http://genome.ucsc.edu/cgi-bin/hgTracks</a> GoldenPath string: chr" & Chr_String & ":" & dDistalH_bp.ToString("F0") & "-" & dDistalL_bp.ToString("F0")
        streamer.WriteLine(vbCrLf & "Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & Chr_String & "&Region=&start=" & dDistalH_bp.ToString("F0") & "&end=" & dDistalL_bp.ToString("F0"))
        streamer.WriteLine("GoldenPath string: chr" & Chr_String & ":" & dDistalH_bp.ToString("F0") & "-" & dDistalL_bp.ToString("F0") & " at http://genome.ucsc.edu/cgi-bin/hgTracks")
        ' The region length is a difference of Mb_Distance values, which are base pairs.
        streamer.WriteLine("This region is " & (dDistalL_bp - dDistalH_bp).ToString("F0") & "bps or " & (dDistalL_cM - dDistalH_cM).ToString("N") & "cM long")
        ' WebPage starts its table at the line beginning with "SNP", so this header must keep that
        ' start. Lines before it are left out of the page.
        streamer.WriteLine("SNP     " & vbTab & "Mb distance" & vbTab & "cM distance")

        For Counter = Higher To lower
            ' Fields are split by tabs, which WebPage turns into table cells. The cM distance and
            ' the affected genotype are joined by two spaces only, so they share one cell.
            streamer.WriteLine(CurrentSNPs(Counter).RS_Name & "  " & vbTab & CurrentSNPs(Counter).Mb_Distance.ToString("F0") & "  " & vbTab & CurrentSNPs(Counter).cM_Distance & "  " & CurrentSNPs(Counter).AffectedGenotype & vbTab & CurrentSNPs(Counter).UnAffectedGenotype)
        Next

        streamer.WriteLine(vbCrLf)

        If FileName.ToLower.LastIndexOf(".htm") = FileName.Length - 4 Then
            Try
                streamer.Close()
            Catch ex As Exception
                streamer.Close()
            End Try
            ' WebPage reads FileName & ".tmp", so the writer must be closed before this call.
            WebPage(FileName, "", Str_Href, Str_GoldPathed, ChrIDA)
            Try
                File.Delete(FileName & ".tmp")
            Catch ex As Exception


            End Try
        Else
            Try
                streamer.Close()
            Catch ex As Exception
                streamer.Close()
            End Try
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Writes the page: a title and two link paragraphs from the arguments, then one table row for
    ''' the header and for each line after it in the .tmp file.
    ''' </summary>
    Private Sub WebPage(ByVal FileName As String, ByVal Data As String, ByVal Ensemble As String, ByVal Gold As String, ByVal Title As String)
        Dim Streamer As StreamWriter
        Dim Temp As String
        Dim TextIn As StreamReader
        Dim Switch As Boolean

        Try
            Streamer = New StreamWriter(FileName, False)
            TextIn = New StreamReader(FileName & ".tmp")
            Streamer.WriteLine("<html><head><title>" & Title & "</title></head><body>" & _
                               "<p>" & Ensemble & "</p><p>" & Gold & "</p>")
            Streamer.WriteLine("<table cellpadding=5>")

            'now feed in the data
            While TextIn.Peek() > 0
                Temp = TextIn.ReadLine()
                ' Lines before the header are skipped; once it is seen, Switch stays on for every
                ' later line.
                If Temp.IndexOf("SNP") = 0 Then
                    Switch = True
                    ' A double tab becomes a "|" cell. Cells starting AA, BB or lowercase ab get
                    ' their own background colour, and the remaining tabs split cells.
                    Streamer.WriteLine("<tr align = center><td>" & Temp.Trim.Replace(vbTab & vbTab, vbTab & "|" & vbTab).Replace(vbTab & "AA", "</tb><td bgcolor = 4682B4>AA").Replace(vbTab & "BB", "</tb><td bgcolor = 98FB98>BB").Replace(vbTab & "ab", "</tb><td bgcolor = FF4500 >ab").Replace(vbTab, "</tb><td>") & "</td></tr>")
                ElseIf Switch Then
                    Streamer.WriteLine("<tr align = center><td>" & Temp.Trim.Replace(vbTab & vbTab, vbTab & "|" & vbTab).Replace(vbTab & "AA", "</tb><td bgcolor = 4682B4>AA").Replace(vbTab & "BB", "</tb><td bgcolor = 98FB98>BB").Replace(vbTab & "ab", "</tb><td bgcolor = FF4500 >ab").Replace(vbTab, "</tb><td>") & "</td></tr>")
                End If
            End While
            Streamer.WriteLine("</table>")


            Streamer.WriteLine("</body></html>")
        Catch ex As Exception

        Finally
            ' Each close is wrapped on its own, so a failure in one, or a reader that was never
            ' opened, does not stop the other.
            Try
                Streamer.Close()
            Catch ex As Exception

            End Try
            Try
                TextIn.Close()

            Catch ex As Exception

            End Try

        End Try

    End Sub
#End Region
#Region "Sample numbering and tallying array."
    ''' <summary>
    ''' Builds a table with one row per individual, affecteds first, with the ID in column 2. Every
    ''' SNP's Quota is applied in order, and each result replaces the table. With no individuals the
    ''' table has no rows.
    ''' </summary>
    Private Function Quota(ByVal Chromo As Integer) As Integer(,)
        'Returns the quota array which is Individual number by SNP on one axis and value.
        'Invalidate the chromosome variable.
        If Chromo = 25 Then
            Chromo = 23
        End If
        Dim intIndex As Integer
        Dim Counter As Integer
        Dim intAL As Integer = AffectedIDs.GetUpperBound(0)
        Dim intTopI As Integer
        Dim intUL As Integer = UnAffectedIDs.GetUpperBound(0)
        If intAL = -1 Then intAL = 0
        If intUL = -1 Then intUL = 0
        ' With 3 affecteds and 2 unaffecteds, the rows run 0 to 4, and rows 0-2 are the affecteds.
        intTopI = AffectedIDs.Length + UnAffectedIDs.Length - 1
        Dim intTotals(intTopI, 3) As Integer 'Individual by SNP. Hold the alleles in one dimention and family there in the 3rd dimention.
        For Counter = 0 To AffectedIDs.GetUpperBound(0)
            intTotals(intIndex, 2) = AffectedIDs(Counter)
            intIndex += 1
        Next

        For Counter = 0 To UnAffectedIDs.GetUpperBound(0)
            intTotals(intIndex, 2) = UnAffectedIDs(Counter)
            intIndex += 1
        Next

        For Counter = 0 To CurrentSNPs.GetUpperBound(0)
            intTotals = CurrentSNPs(Counter).Quota(intTotals)
        Next

        Return intTotals

    End Function
#End Region

    Private Sub Stats_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'deal with the key movement of the graph
        'On the up and down arrows step through the views of the chromosome.
        'On the right arrow go to the next chromosome
        'On the left arrow go to the previous chromsome.
        'On control A or control U save the image of the affecteds or the unaffecteds.
        'On control C set the full deflection value.
        Dim strChromo As String
        ' Both 25 and 23 are labelled "X".
        If Chromosome = 25 Then
            Chromosome = 23
            strChromo = "X"
        ElseIf Chromosome = 23 Then
            strChromo = "X"
        Else
            strChromo = Chromosome.ToString
        End If
        If e.Modifiers = Keys.Control Then
            'look for actions.
            If e.KeyCode = Keys.A Then
                ' Saving needs an image that has already been drawn. A failed save says so.
                If btmA Is Nothing Then Exit Sub
                Try
                    Dim FileName As String = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save image of affecteds", "Save image as (*.bmp)|*.bmp")
                    If FileName = "Cancel" Or FileName = "" Then Exit Sub
                    btmA.Save(FileName)
                Catch ex As Exception
                    MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
                End Try
            ElseIf e.KeyCode = Keys.U Then
                If btmU Is Nothing Then Exit Sub
                Try
                    Dim FileName As String = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save image of unaffecteds", "Save image as (*.bmp)|*.bmp")
                    If FileName = "Cancel" Or FileName = "" Then Exit Sub
                    btmU.Save(FileName)
                Catch ex As Exception
                    MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
                End Try
            ElseIf e.KeyCode = Keys.C Then
                'Set the full deflection value.
                Try
                    Dim OldValue As Integer = intDeflection
                    Dim i As New Input_Form("Enter a new full deflection value.", intDeflection.ToString, "Deflection score", 600, 25, Input_Form.Value_Type.tInteger)
                    i.ShowDialog()
                    Try
                        If i.DialogResult = Windows.Forms.DialogResult.OK Then
                            intDeflection = i.ToInteger
                        End If
                        ' Only the homozygous view uses intDeflection, so only that view is
                        ' redrawn.
                        If ThisJob = frmChromosome.SNPJob.Patient Then
                            Me.Text = "Homozygous regions on " & strChromo & "."
                            DrawGraphPatient(ThisChromo, ThisCentromere)
                        End If
                    Catch ex As Exception
                        'Not a value.
                        intDeflection = OldValue
                        MsgBox("Cut off not set to new value.", MsgBoxStyle.Information, "Data error.")
                    End Try

                Catch ex As Exception

                End Try

            End If
            Exit Sub
        Else
            ' Up steps Patient, Average, HeteroSNP, HomoSNP, NoCallSNP, then back to Patient. Down
            ' goes the other way.
            Select Case e.KeyValue
                Case Keys.Up
                    If ThisJob = frmChromosome.SNPJob.NoCallSNP Then
                        ThisJob = frmChromosome.SNPJob.Patient
                        Me.Text = "Homozygous regions on " & strChromo & "."
                        DrawGraphPatient(ThisChromo, ThisCentromere)
                    ElseIf ThisJob = frmChromosome.SNPJob.Average Then
                        ThisJob = frmChromosome.SNPJob.HeteroSNP
                        Me.Text = "Heterozygous SNPs on " & strChromo & "."
                        DrawHeteroBlock(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.HomoSNP Then
                        ThisJob = frmChromosome.SNPJob.NoCallSNP
                        Me.Text = "'NoCall' SNPs on " & strChromo & "."
                        DrawNoCallsBlock(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.Patient Then
                        ThisJob = frmChromosome.SNPJob.Average
                        Me.Text = "Heterozygous SNP density on " & strChromo & "."
                        AverageGraph(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.HeteroSNP Then
                        ThisJob = frmChromosome.SNPJob.HomoSNP
                        Me.Text = "Graphic of Chromosome " & strChromo & "."
                        DrawGraph(ThisChromo, ThisCentromere, ThisAffected, ThisUnaffected, ThispCommon, Thisprare, thispHetero, thispNoCall)
                    End If
                Case Keys.Down
                    If ThisJob = frmChromosome.SNPJob.Average Then
                        ThisJob = frmChromosome.SNPJob.Patient
                        Me.Text = "Homozygous regions on " & strChromo & "."
                        DrawGraphPatient(ThisChromo, ThisCentromere)
                    ElseIf ThisJob = frmChromosome.SNPJob.HomoSNP Then
                        ThisJob = frmChromosome.SNPJob.HeteroSNP
                        Me.Text = "Heterozygous SNPs on " & strChromo & "."
                        DrawHeteroBlock(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.Patient Then
                        ThisJob = frmChromosome.SNPJob.NoCallSNP
                        Me.Text = "'NoCall' SNPs on " & strChromo & "."
                        DrawNoCallsBlock(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.HeteroSNP Then
                        ThisJob = frmChromosome.SNPJob.Average
                        Me.Text = "Heterozygous SNP density on " & strChromo & "."

                        AverageGraph(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.NoCallSNP Then
                        ThisJob = frmChromosome.SNPJob.HomoSNP
                        Me.Text = "Graphic of Chromosome " & strChromo & "."
                        DrawGraph(ThisChromo, ThisCentromere, ThisAffected, ThisUnaffected, ThispCommon, Thisprare, thispHetero, thispNoCall)
                    End If

                Case Else
                    Select Case e.KeyValue
                        Case Keys.Enter, Keys.Right
                            ' Right and Enter go 1 to 22, then X as 23, then back to 1. Index 24
                            ' is never shown.
                            Chromosome += 1

                            If Chromosome = 25 Then
                                'Do the X
                                Chromosome = 23
                                strChromo = "X"

                            ElseIf Chromosome = 23 Then
                                strChromo = "X"
                            ElseIf Chromosome = 24 Then
                                Chromosome = 1
                                strChromo = Chromosome.ToString
                            Else
                                strChromo = Chromosome.ToString

                            End If
                        Case Keys.Left
                            ' Left from 1 wraps to X as 23.
                            Chromosome -= 1

                            If Chromosome = 25 Then
                                'Do the X
                                Chromosome = 23
                                strChromo = "X"
                            ElseIf Chromosome = 23 Then
                                strChromo = "X"
                            ElseIf Chromosome = 0 Then
                                Chromosome = 23
                                strChromo = "X"

                            Else
                                strChromo = Chromosome.ToString
                            End If
                        Case Keys.Escape
                            ' Escape closes the form with DialogResult Abort.
                            Me.DialogResult = DialogResult.Abort
                            Me.Close()
                            Exit Sub

                    End Select
                    ' The views read CurrentSNPs, and the chromosome argument passed below is only
                    ' checked against 25, so redrawing with ThisChromo still shows the new
                    ' chromosome. Any key not handled above also lands here and redraws the
                    ' current one.
                    CurrentSNPs = AllSNPs(Chromosome)
                    ThisCentromere = CentromereOf(Chromosome)
                    If ThisJob = frmChromosome.SNPJob.Patient Then
                        ThisJob = frmChromosome.SNPJob.Patient
                        Me.Text = "Homozygous regions on " & strChromo & "."
                        DrawGraphPatient(ThisChromo, ThisCentromere)
                    ElseIf ThisJob = frmChromosome.SNPJob.HeteroSNP Then
                        ThisJob = frmChromosome.SNPJob.HeteroSNP
                        Me.Text = "Heterozygous SNPs on " & strChromo & "."
                        DrawHeteroBlock(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.NoCallSNP Then
                        ThisJob = frmChromosome.SNPJob.NoCallSNP
                        Me.Text = "'NoCall' SNPs on " & strChromo & "."
                        DrawNoCallsBlock(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.Average Then
                        ThisJob = frmChromosome.SNPJob.Average
                        Me.Text = "Heterozygous SNP density on " & strChromo & "."
                        AverageGraph(ThisChromo)
                    ElseIf ThisJob = frmChromosome.SNPJob.HomoSNP Then
                        ThisJob = frmChromosome.SNPJob.HomoSNP
                        Me.Text = "Graphic of Chromosome " & strChromo & "."
                        DrawGraph(ThisChromo, ThisCentromere, ThisAffected, ThisUnaffected, ThispCommon, Thisprare, thispHetero, thispNoCall)
                    End If
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Drawing waits for Load so the bitmaps take the picture box size after the constructor has
    ''' resized the form.
    ''' </summary>
    Private Sub Stats_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ThisJob = frmChromosome.SNPJob.Patient Then
            DrawGraphPatient(ThisChromo, ThisCentromere)
        ElseIf ThisJob = frmChromosome.SNPJob.NoCallSNP Then
            DrawNoCallsBlock(ThisChromo)
        ElseIf ThisJob = frmChromosome.SNPJob.HeteroSNP Then
            DrawHeteroBlock(ThisChromo)
        ElseIf ThisJob = frmChromosome.SNPJob.HomoSNP Then
            DrawGraph(ThisChromo, ThisCentromere, ThisAffected, ThisUnaffected, ThispCommon, Thisprare, thispHetero, thispNoCall)
        ElseIf ThisJob = frmChromosome.SNPJob.Average Then
            AverageGraph(ThisChromo)
        End If

    End Sub
End Class
