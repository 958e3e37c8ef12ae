' Builds plain-text reports of homozygous SNP regions for one chromosome, a per-patient count of
' heterozygous, no-call and untyped SNPs, and handles several menu and resize events of the
' chromosome form. DrawHomoBlock and DrawUnrelatedHomoBlock scan the SNP array backwards using a
' per-SNP run counter (CommonRun or HomozygousRun). DrawGroupHomoBlock scans forwards and asks
' each SNP whether the selected groups are homozygous. Each report function and Quota reassigns
' the shared CurrentSNPs field from SNPArray, so any code that reads CurrentSNPs afterwards sees
' the chromosome loaded last. Chromosome number 25 is folded to index 23 before that lookup, and
' 23 is printed as "X". All three report builders compare run lengths with the shared intCutOff.
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.IO
Partial Public Class frmChromosome
    Inherits System.Windows.Forms.Form

#Region " Code for Homozygous Counting "



#End Region

#Region " Homozygous counting code."

    ''' <summary>
    ''' Scans the chromosome from its last SNP to its first and builds one text block for each run
    ''' whose CommonRun reaches intCutOff. Each block has a header with Ensembl and UCSC GoldenPath
    ''' coordinates and the region length, followed by one tab-separated row per SNP (name, Mb, cM,
    ''' affected and unaffected genotype). Each block also includes one flanking SNP on each side of
    ''' the run. Blocks are returned in ascending chromosome order, with ".00" endings stripped.
    ''' </summary>
    Private Function DrawHomoBlock(ByVal chromosome As Integer) As String
        'Used to create the homozygous regions in the leftbox after drawing the chromosome
        ' **includes setting the checkboxes value.
        'Find out if the mouse is down/up, if not clean up, else process
        Dim bStop As Boolean
        ' dEnd is fixed at the first qualifying SNP met (the highest index in the run). dStart is
        ' overwritten at each lower SNP that still has a nonzero run, so it finishes at the lowest
        ' one.
        Dim dStart, dEnd As Double
        Dim dStartCM, dEndCM As Double
        Dim i As Integer
        ' Blocks always keeps one empty slot at its end. Each finished block is written into that
        ' slot, and then the array is grown by one.
        Dim Blocks(0) As String
        ' Chromosome 25 is read from the same SNPArray entry as 23.
        If chromosome = 25 Then chromosome = 23
        ' CurrentSNPs is a shared form field, so this replaces whatever chromosome it held before.
        CurrentSNPs = SNPArray(chromosome)
        Dim strHomoBlock As String = ""
        Dim strGroupEnsemble As String = ""
        ' Scanning backwards means the first SNP that reaches the cutoff is the far end of its
        ' run. Rows are prepended, so the finished text still reads in ascending order.
        For i = CurrentSNPs.GetUpperBound(0) To 0 Step -1
            ' This branch opens a block only when none is open. Later SNPs in the same run fall to
            ' the branches below, even if their counter is also at or above the cutoff.
            If CurrentSNPs(i).CommonRun >= intCutOff And bStop = False Then          'Find the first position for that run on print
                bStop = True                                ' then update the strings with positions remaining.
                dEnd = CurrentSNPs(i).Mb_Distance      ' increase this to the checkbox value.
                dEndCM = CurrentSNPs(i).cM_Distance
                strHomoBlock = vbCrLf & vbCrLf & strHomoBlock     ' Space important evidence for the eye to find.
                ' The SNP just after the run is added as a flanking row. No such row exists when
                ' the run ends on the last SNP.
                If i < CurrentSNPs.GetUpperBound(0) Then        'Keep last position if at end of chromosome.
                    strHomoBlock = vbCrLf & CurrentSNPs(i + 1).RS_Name & "  " & vbTab & CurrentSNPs(i + 1).Mb_Distance & "  " & vbTab & CurrentSNPs(i + 1).cM_Distance & "  " & CurrentSNPs(i + 1).AffectedGenotype & vbTab & CurrentSNPs(i + 1).UnAffectedGenotype & strHomoBlock
                End If

                strHomoBlock = vbCrLf & CurrentSNPs(i).RS_Name & "  " & vbTab & CurrentSNPs(i).Mb_Distance & "  " & vbTab & CurrentSNPs(i).cM_Distance & "  " & CurrentSNPs(i).AffectedGenotype & vbTab & CurrentSNPs(i).UnAffectedGenotype & strHomoBlock
            ElseIf CurrentSNPs(i).CommonRun > 0 And bStop = True Then
                ' Example with intCutOff = 3 and CommonRun values 0,1,2,3,0 at indices 0 to 4. At
                ' i=3 the block opens: dEnd is taken from SNP 3, and rows 4 and 3 are added. At
                ' i=2 and i=1, dStart moves down to SNP 1. At i=0 the block closes, listing rows 0
                ' to 4 and spanning SNP 1 to SNP 3.
                dStart = CurrentSNPs(i).Mb_Distance
                dStartCM = CurrentSNPs(i).cM_Distance
                strHomoBlock = vbCrLf & CurrentSNPs(i).RS_Name & "  " & vbTab & CurrentSNPs(i).Mb_Distance & "  " & vbTab & CurrentSNPs(i).cM_Distance & "  " & CurrentSNPs(i).AffectedGenotype & vbTab & CurrentSNPs(i).UnAffectedGenotype & strHomoBlock
            ElseIf CurrentSNPs(i).CommonRun = 0 And bStop = True Then
                ' The SNP whose counter is zero closes the block and is listed as the lower
                ' flanking row.
                strHomoBlock = vbCrLf & CurrentSNPs(i).RS_Name & "  " & vbTab & CurrentSNPs(i).Mb_Distance & "  " & vbTab & CurrentSNPs(i).cM_Distance & "  " & CurrentSNPs(i).AffectedGenotype & vbTab & CurrentSNPs(i).UnAffectedGenotype & strHomoBlock
                bStop = False
                Dim strChr As String
                strChr = chromosome.ToString
                If strChr = "23" Then strChr = "X"
                ' The header uses dStart and dEnd, taken from the run SNPs rather than the
                ' flanking rows.
                strGroupEnsemble = vbCrLf & "Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & strChr & "&Region=&start=" & dStart.ToString("N") & "&end=" & dEnd.ToString("N") & vbCrLf
                strGroupEnsemble = strGroupEnsemble & "GoldenPath string: chr" & strChr & ":" & dStart.ToString("N") & "-" & dEnd.ToString("N") & " at http://genome.ucsc.edu/cgi-bin/hgTracks" & vbCrLf
                ' The length is the plain difference of the Mb_Distance values, printed after the
                ' "bps" label, followed by the difference of the cM distances.
                strGroupEnsemble = strGroupEnsemble & "This region is " & (dEnd - dStart).ToString("N") & "bps or " & (dEndCM - dStartCM).ToString("N") & "cM long" & vbCrLf
                strGroupEnsemble = strGroupEnsemble & "SNP     " & vbTab & "Mb distance" & vbTab & "cM distance"
                ' The header goes ahead of the collected rows. strHomoBlock is then cleared so the
                ' next run starts empty.
                Blocks(Blocks.GetUpperBound(0)) = strGroupEnsemble & strHomoBlock
                strHomoBlock = ""
                ' Blocks.Length equals the current upper bound plus one, so this adds exactly one
                ' empty slot and keeps the stored blocks.
                ReDim Preserve Blocks(Blocks.Length)
            End If
        Next
        ' A run that continues down to index 0 never meets a zero counter, so it is closed here.
        ' Its block has no lower flanking row.
        If bStop = True Then
            Dim strChr As String
            strChr = chromosome.ToString
            If strChr = "23" Then strChr = "X"
            strGroupEnsemble = vbCrLf & "Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & strChr & "&Region=&start=" & dStart.ToString("N") & "&end=" & dEnd.ToString("N") & vbCrLf
            strGroupEnsemble = strGroupEnsemble & "GoldenPath string: chr" & strChr & ":" & dStart.ToString("N") & "-" & dEnd.ToString("N") & " at http://genome.ucsc.edu/cgi-bin/hgTracks" & vbCrLf
            strGroupEnsemble = strGroupEnsemble & "This region is " & (dEnd - dStart).ToString("N") & "bps or " & (dEndCM - dStartCM).ToString("N") & "cM long" & vbCrLf
            strGroupEnsemble = strGroupEnsemble & "SNP     " & vbTab & "Mb distance" & vbTab & "cM distance"
            Blocks(Blocks.GetUpperBound(0)) = strGroupEnsemble & strHomoBlock
            strHomoBlock = ""
            ReDim Preserve Blocks(Blocks.Length)
        End If

        ' The loop starts one below the upper bound to skip the always-empty last slot. Blocks
        ' were stored from the chromosome end inwards, so walking the array backwards puts them in
        ' ascending position.
        For i = Blocks.GetUpperBound(0) - 1 To 0 Step -1
            strHomoBlock = strHomoBlock & Blocks(i) & vbCrLf & vbCrLf
        Next
        ' "N" gives two decimals and group separators, e.g. 12345678 becomes "12,345,678.00" in a
        ' culture using "." as the decimal point. Removing a ".00" that no digit follows leaves
        ' "12,345,678" and keeps SNP values such as 7.005 whole.
        Return System.Text.RegularExpressions.Regex.Replace(strHomoBlock, "\.00(?!\d)", "")
    End Function

    ''' <summary>
    ''' Scans the chromosome forwards and reports each stretch of consecutive SNPs where
    ''' HomozygousGroups is true for the given group list, keeping only stretches of at least
    ''' intCutOff SNPs. Each reported block gets a header, an optional founder-odds sentence, and
    ''' rows running from one SNP before the stretch to one SNP after it. The end of the chromosome
    ''' trims these flanks.
    ''' </summary>
    Private Function DrawGroupHomoBlock(ByVal chromosome As Integer, ByVal Groups() As String, ByVal PeopleGrouped As Integer) As String
        'Used to create the homozygous regions in the leftbox after drawing the chromosome
        ' **includes setting the checkboxes value.
        'Find out if the mouse is down/up, if not clean up, else process
        Dim intAffected As Integer = Me.intAffected
        Dim intUnaffected As Integer = Me.intUnaffected
        Dim bStop As Boolean
        Dim dStart, dEnd As Double
        Dim dStartCM, dEndCM As Double
        Dim i, j As Integer
        Dim iCount As Integer
        Dim iStart, iEnd As Integer
        If chromosome = 25 Then chromosome = 23
        CurrentSNPs = SNPArray(chromosome)
        Dim strHomoBlock As String = ""
        Dim strBlock As String = ""
        Dim strEnsemble, strGold As String
        Dim strCutBlock As String = ""
        Dim strTemp() As String
        ' strTemp has one element fewer than Groups, so the last entry of Groups is not passed on
        ' to HomozygousGroups.
        ReDim strTemp(Groups.GetUpperBound(0) - 1)
        For j = 0 To strTemp.GetUpperBound(0)
            ' Each entry loses its first and last character, and doubled colons become single
            ' ones. For example, ":3::7:" becomes "3:7".
            strTemp(j) = Groups(j).Substring(1, Groups(j).Length - 2).Replace("::", ":")
        Next
        ' Here iEnd and dEnd hold the lowest SNP of the current stretch, and iStart and dStart
        ' hold the highest, which is the reverse of DrawHomoBlock.
        For i = 0 To CurrentSNPs.GetUpperBound(0)
            If CurrentSNPs(i).HomozygousGroups(strTemp) = True Then
                iCount += 1
                ' Only the first SNP of a stretch sets the lower bound.
                If iCount = 1 Then
                    iEnd = i
                    dEnd = CurrentSNPs(i).Mb_Distance      ' increase this to the checkbox value.
                    dEndCM = CurrentSNPs(i).cM_Distance
                End If
                ' The upper bound is overwritten at every homozygous SNP, so it always marks the
                ' latest one.
                iStart = i
                dStart = CurrentSNPs(i).Mb_Distance      ' increase this to the checkbox value.
                dStartCM = CurrentSNPs(i).cM_Distance
            Else
                ' A stretch shorter than intCutOff is dropped, but the counters below are still
                ' reset, so the next stretch counts from zero.
                If iCount >= intCutOff Then
                    Dim strChr As String
                    strChr = chromosome.ToString
                    If strChr = "23" Then strChr = "X"
                    Dim strReference As String = "chr" & strChr & ":" & dEnd.ToString("N") & "-" & dStart.ToString("N")
                    Dim strEnsembleX As String = "<a href = 'http://www.ensembl.org/Homo_sapiens/contigview?chr=" & strChr & "&Region=&start=" & dEnd.ToString("N") & "&end=" & dStart.ToString("N") & "' target = _blank>Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & chromosome.ToString & "&Region=&start=" & dEnd.ToString("N") & "&end=" & dStart.ToString("N") & "</a>"
                    Dim strGoldX As String = "<a href = 'http://genome.ucsc.edu/cgi-bin/hgTracks' target = _blank>http://genome.ucsc.edu/cgi-bin/hgTracks</a> GoldenPath string: chr" & chromosome.ToString & ":" & dEnd.ToString("N") & "-" & dStart.ToString("N")
                    ' When a founder is set, the odds sentence is placed in strCutBlock before the
                    ' SNP rows, so it appears between the header and the rows. The odds come from
                    ' 1/dP rounded to an integer; for example, dP = 0.004 gives "1 in 250".
                    If intFounder <> 0 Then strCutBlock = strCutBlock & "There is a 1 in " & CInt(1 / dP).ToString & " chance of an unrelated DNA region co-segregating, if " & intFounder.ToString & " is the founder."
                    strEnsemble = vbCrLf & "Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & strChr & "&Region=&start=" & dEnd.ToString("N") & "&end=" & dStart.ToString("N") & vbCrLf
                    strGold = strEnsemble & "GoldenPath string: chr" & strChr & ":" & dEnd.ToString("N") & "-" & dStart.ToString("N") & " at http://genome.ucsc.edu/cgi-bin/hgTracks" & vbCrLf
                    ' The length runs from the lowest SNP (dEnd) to the highest (dStart).
                    strGold = strGold & "This region is " & (dStart - dEnd).ToString("N") & "bps or " & (dStartCM - dEndCM).ToString("N") & "cM long" & vbCrLf
                    strGold = strGold & "SNP     " & vbTab & "Mb distance" & vbTab & "cM distance"
                    ' This widens the listing by one SNP on each side, stopping at the first and
                    ' last SNP. Example: with a cutoff of 3, true at 4, 5 and 6 and false at 7,
                    ' rows 3 to 7 are listed.
                    If iEnd > 0 Then iEnd -= 1
                    If iStart < CurrentSNPs.GetUpperBound(0) Then iStart += 1
                    For j = iEnd To iStart
                        strCutBlock = strCutBlock & vbCrLf & CurrentSNPs(j).RS_Name & "  " & vbTab & CurrentSNPs(j).Mb_Distance & "  " & vbTab & CurrentSNPs(j).cM_Distance & "  " & CurrentSNPs(j).AffectedGenotype & vbTab & CurrentSNPs(j).UnAffectedGenotype
                    Next
                    ' Blocks are appended in scan order, so the output is already ascending. A
                    ' blank line separates each block from the next.
                    strBlock = strBlock & strGold & strCutBlock & vbCrLf & vbCrLf
                    strCutBlock = ""
                End If
                ' Every non-homozygous SNP resets the stretch, whether or not a block was emitted.
                iStart = 0
                iEnd = 0
                iCount = 0
            End If
        Next
        ' A stretch still open after the last SNP is emitted here. Its upper bound is already the
        ' last index, so only the lower flank is added.
        If iCount >= intCutOff Then
            Dim strChr As String
            strChr = chromosome.ToString
            If strChr = "23" Then strChr = "X"
            Dim strReference As String = "chr" & strChr & ":" & dEnd.ToString("N") & "-" & dStart.ToString("N")
            Dim strEnsembleX As String = "<a href = 'http://www.ensembl.org/Homo_sapiens/contigview?chr=" & strChr & "&Region=&start=" & dEnd.ToString("N") & "&end=" & dStart.ToString("N") & "' target = _blank>Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & chromosome.ToString & "&Region=&start=" & dEnd.ToString("N") & "&end=" & dStart.ToString("N") & "</a>"
            Dim strGoldX As String = "<a href = 'http://genome.ucsc.edu/cgi-bin/hgTracks' target = _blank>http://genome.ucsc.edu/cgi-bin/hgTracks</a> GoldenPath string: chr" & chromosome.ToString & ":" & dEnd.ToString("N") & "-" & dStart.ToString("N")
            If intFounder <> 0 Then strCutBlock = strCutBlock & "There is a 1 in " & CInt(1 / dP).ToString & " chance of an unrelated DNA region co-segregating, if " & intFounder.ToString & " is the founder."
            strEnsemble = vbCrLf & "Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & strChr & "&Region=&start=" & dEnd.ToString("N") & "&end=" & dStart.ToString("N") & vbCrLf
            strGold = strEnsemble & "GoldenPath string: chr" & strChr & ":" & dEnd.ToString("N") & "-" & dStart.ToString("N") & " at http://genome.ucsc.edu/cgi-bin/hgTracks" & vbCrLf
            strGold = strGold & "This region is " & (dStart - dEnd).ToString("N") & "bps or " & (dStartCM - dEndCM).ToString("N") & "cM long" & vbCrLf
            strGold = strGold & "SNP     " & vbTab & "Mb distance" & vbTab & "cM distance"
            If iEnd > 0 Then iEnd -= 1
            For j = iEnd To iStart
                strCutBlock = strCutBlock & vbCrLf & CurrentSNPs(j).RS_Name & "  " & vbTab & CurrentSNPs(j).Mb_Distance & "  " & vbTab & CurrentSNPs(j).cM_Distance & "  " & CurrentSNPs(j).AffectedGenotype & vbTab & CurrentSNPs(j).UnAffectedGenotype
            Next
            strBlock = strBlock & strGold & strCutBlock & vbCrLf & vbCrLf
            strCutBlock = ""
        End If

        ' Strips ".00" endings in the same way as DrawHomoBlock.
        Return System.Text.RegularExpressions.Regex.Replace(strBlock, "\.00(?!\d)", "")
    End Function

    ''' <summary>
    ''' Works in the same way as DrawHomoBlock, but uses each SNP's HomozygousRun counter in place
    ''' of CommonRun. The blocks, flanking rows, headers and ascending output order are built by the
    ''' same steps.
    ''' </summary>
    Private Function DrawUnrelatedHomoBlock(ByVal chromosome As Integer) As String
        'Used to create the homozygous regions in the leftbox after drawing the chromosome
        ' **includes setting the checkboxes value.
        'Find out if the mouse is down/up, if not clean up, else process
        Dim bStop As Boolean
        Dim dStart, dEnd As Double
        Dim dStartCM, dEndCM As Double
        Dim i As Integer
        Dim Blocks(0) As String
        If chromosome = 25 Then chromosome = 23
        CurrentSNPs = SNPArray(chromosome)
        Dim strHomoBlock As String = ""
        Dim strGroupEnsemble As String = ""
        For i = CurrentSNPs.GetUpperBound(0) To 0 Step -1
            ' A block opens at the first SNP, scanning from the end, whose HomozygousRun reaches
            ' intCutOff.
            If CurrentSNPs(i).HomozygousRun >= intCutOff And bStop = False Then          'Find the first position for that run on print
                bStop = True                                ' then update the strings with positions remaining.
                dEnd = CurrentSNPs(i).Mb_Distance      ' increase this to the checkbox value.
                dEndCM = CurrentSNPs(i).cM_Distance
                strHomoBlock = vbCrLf & vbCrLf & strHomoBlock     ' Space important evidence for the eye to find.
                If i < CurrentSNPs.GetUpperBound(0) Then        'Keep last position if at end of chromosome.
                    strHomoBlock = vbCrLf & CurrentSNPs(i + 1).RS_Name & "  " & vbTab & CurrentSNPs(i + 1).Mb_Distance & "  " & vbTab & CurrentSNPs(i + 1).cM_Distance & "  " & CurrentSNPs(i + 1).AffectedGenotype & vbTab & CurrentSNPs(i + 1).UnAffectedGenotype & strHomoBlock
                End If

                strHomoBlock = vbCrLf & CurrentSNPs(i).RS_Name & "  " & vbTab & CurrentSNPs(i).Mb_Distance & "  " & vbTab & CurrentSNPs(i).cM_Distance & "  " & CurrentSNPs(i).AffectedGenotype & vbTab & CurrentSNPs(i).UnAffectedGenotype & strHomoBlock
            ElseIf CurrentSNPs(i).HomozygousRun > 0 And bStop = True Then
                dStart = CurrentSNPs(i).Mb_Distance
                dStartCM = CurrentSNPs(i).cM_Distance
                strHomoBlock = vbCrLf & CurrentSNPs(i).RS_Name & "  " & vbTab & CurrentSNPs(i).Mb_Distance & "  " & vbTab & CurrentSNPs(i).cM_Distance & "  " & CurrentSNPs(i).AffectedGenotype & vbTab & CurrentSNPs(i).UnAffectedGenotype & strHomoBlock
            ElseIf CurrentSNPs(i).HomozygousRun = 0 And bStop = True Then
                strHomoBlock = vbCrLf & CurrentSNPs(i).RS_Name & "  " & vbTab & CurrentSNPs(i).Mb_Distance & "  " & vbTab & CurrentSNPs(i).cM_Distance & "  " & CurrentSNPs(i).AffectedGenotype & vbTab & CurrentSNPs(i).UnAffectedGenotype & strHomoBlock
                bStop = False
                Dim strChr As String
                strChr = chromosome.ToString
                If strChr = "23" Then strChr = "X"
                strGroupEnsemble = vbCrLf & "Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & strChr & "&Region=&start=" & dStart.ToString("N") & "&end=" & dEnd.ToString("N") & vbCrLf
                strGroupEnsemble = strGroupEnsemble & "GoldenPath string: chr" & strChr & ":" & dStart.ToString("N") & "-" & dEnd.ToString("N") & " at http://genome.ucsc.edu/cgi-bin/hgTracks" & vbCrLf
                strGroupEnsemble = strGroupEnsemble & "This region is " & (dEnd - dStart).ToString("N") & "bps or " & (dEndCM - dStartCM).ToString("N") & "cM long" & vbCrLf
                strGroupEnsemble = strGroupEnsemble & "SNP     " & vbTab & "Mb distance" & vbTab & "cM distance"
                Blocks(Blocks.GetUpperBound(0)) = strGroupEnsemble & strHomoBlock
                strHomoBlock = ""
                ReDim Preserve Blocks(Blocks.Length)
            End If
        Next
        ' A run that reaches index 0 is closed here without a lower flanking row.
        If bStop = True Then
            Dim strChr As String
            strChr = chromosome.ToString
            If strChr = "23" Then strChr = "X"
            strGroupEnsemble = vbCrLf & "Ensemble string: http://www.ensembl.org/Homo_sapiens/contigview?chr=" & strChr & "&Region=&start=" & dStart.ToString("N") & "&end=" & dEnd.ToString("N") & vbCrLf
            strGroupEnsemble = strGroupEnsemble & "GoldenPath string: chr" & strChr & ":" & dStart.ToString("N") & "-" & dEnd.ToString("N") & " at http://genome.ucsc.edu/cgi-bin/hgTracks" & vbCrLf
            strGroupEnsemble = strGroupEnsemble & "This region is " & (dEnd - dStart).ToString("N") & "bps or " & (dEndCM - dStartCM).ToString("N") & "cM long" & vbCrLf
            strGroupEnsemble = strGroupEnsemble & "SNP     " & vbTab & "Mb distance" & vbTab & "cM distance"
            Blocks(Blocks.GetUpperBound(0)) = strGroupEnsemble & strHomoBlock
            strHomoBlock = ""
            ReDim Preserve Blocks(Blocks.Length)
        End If

        ' Skips the empty spare slot and reverses the backwards collection order into ascending
        ' order.
        For i = Blocks.GetUpperBound(0) - 1 To 0 Step -1
            strHomoBlock = strHomoBlock & Blocks(i) & vbCrLf & vbCrLf
        Next
        Return System.Text.RegularExpressions.Regex.Replace(strHomoBlock, "\.00(?!\d)", "")
    End Function

    'Quota count and output.
    Private Sub miQuota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miQuota.Click
        Dim tmpC As Integer
        Dim Chromo As Integer
        ' The chromosome number is read from the Tag of the selected tab page.
        Chromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        ' Chromosome 23 becomes 25 here so the header below prints "X". Quota folds 25 back to 23
        ' before the array lookup.
        If Chromo = 23 Then Chromo = 25
        Dim arrQuota(,) As Integer
        ' Quota also reloads CurrentSNPs, so the SNP totals in the header refer to this
        ' chromosome. It must therefore run before the header is built.
        arrQuota = Quota(Chromo)
        'Create string variable
        Dim strOutput As String = ""
        'Delcare IO variables
        Dim SWFile As StreamWriter
        Dim strFileName As String
        'Header of the output file
        If Chromo = 25 Then
            strOutput &= "On the X chromosome there are " & (CurrentSNPs.GetUpperBound(0) + 1).ToString & " SNPs. Of which:" & vbCrLf
        Else
            strOutput &= "On chromosome " & Chromo.ToString & " there are " & (CurrentSNPs.GetUpperBound(0) + 1).ToString & " SNPs. Of which:" & vbCrLf
        End If
        For tmpC = 0 To arrQuota.GetUpperBound(0)
            ' A row whose ID column is zero ends the listing. Rows past the filled affected and
            ' unaffected IDs stay zero.
            If arrQuota(tmpC, 2) = 0 Then Exit For
            ' Column 2 is the patient ID. Columns 0, 1 and 3 are printed as heterozygous, no-call
            ' and untyped counts.
            strOutput &= "Patient " & arrQuota(tmpC, 2).ToString & " has " & arrQuota(tmpC, 0).ToString & " heterozygous SNPs, " & arrQuota(tmpC, 1).ToString & " nocalls and " & arrQuota(tmpC, 3).ToString & " untyped SNPs." & vbCrLf
        Next

        ' The report is shown first, and the user is offered the chance to save it as a text file.
        If MsgBox(strOutput & vbCrLf & "Do you want to save this data?", MsgBoxStyle.YesNo, "Homozygous count.") = MsgBoxResult.Yes Then
            'Find out where to save the file.
            strFileName = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Homozygous count.", "Text (*.txt)|*.txt")
            ' If file name is cancel then leave.
            If strFileName = "Cancel" Or strFileName = "" Then Exit Sub
            ' The writer is opened with append set to False, so an existing file is overwritten.
            ' Any failure to open or write shows a message instead of throwing.
            Try
                'Open the file ready for writing.
                SWFile = New StreamWriter(strFileName, False)
                'Write the counts.
                SWFile.Write(strOutput)
                'Close file writer
                SWFile.Close()
            Catch ex As Exception
                ' When saving fails, the report has already been shown, so only the file is lost.
                MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns a table with one row per person and four columns. The table is seeded with IDs and
    ''' then passed through every SNP's Quota method in index order, each call returning the updated
    ''' table.
    ''' </summary>
    Private Function Quota(ByVal Chromo As Integer) As Integer(,)
        If Chromo = 25 Then Chromo = 23
        CurrentSNPs = SNPArray(Chromo)
        Dim i, j As Integer
        ' Rows 0 to intPeople-1 and columns 0 to 3 are created, all starting at zero.
        Dim arrQuota(intPeople - 1, 3) As Integer
        For j = 0 To intAffected - 1
            ' Affected IDs fill the first rows and unaffected IDs follow. The row counter i
            ' carries over between the two loops.
            arrQuota(i, 2) = AffectedIDs(j)
            i += 1
        Next
        For j = 0 To intUnaffected - 1
            arrQuota(i, 2) = UnAffectedIDs(j)
            i += 1
        Next
        For i = 0 To CurrentSNPs.GetUpperBound(0)
            ' Each SNP receives the table built so far and returns the table used for the next
            ' SNP, so the counts accumulate across the chromosome.
            arrQuota = CurrentSNPs(i).Quota(arrQuota)
        Next
        Return arrQuota
    End Function

    Private Sub miShowRuns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miShowRuns.Click
        Dim mi As MenuItem = CType(sender, MenuItem)
        ' Toggles the menu tick and stores the new state in blnShowRun. No redraw happens here.
        mi.Checked = Not mi.Checked
        blnShowRun = mi.Checked
    End Sub

    Private Sub miWriteFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWriteFile.Click
        Dim iChromosome As Integer
        iChromosome = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        ' Writes the image for the selected tab's chromosome, using the current mouse-down and
        ' mouse-up positions as the selected range.
        Image_Write(iChromosome.ToString, intMouseDown, intMouseup)
    End Sub

    Private Sub frmChromosome_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' Resizes are ignored until blnChange is set.
        If Not blnChange Then Exit Sub
        ' Only a change in height is acted on. MeSize holds the last handled height, so a
        ' width-only resize does nothing.
        If Me.Height <> MeSize Then
            If TabControl1.SelectedIndex = 0 Then
                intMouseup = 0
                intMouseDown = 0
                ' On the first tab, the selection is cleared, the view is redrawn as chromosome 1,
                ' and the draw and add items are disabled until a new selection exists.
                Image_Paint(1.ToString)
                miDraw.Enabled = False
                miAdd.Enabled = False
                MeSize = Me.Height
            Else
                intMouseup = 0
                intMouseDown = 0
                ' On any other tab, the selection is cleared and the form switches to the first
                ' tab.
                TabControl1.SelectedIndex = 0
                MeSize = Me.Height
            End If
        End If
    End Sub

    Private Sub miScaleChromosome1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miScaleChromosome1.Click
        miScaleChromosome1.Checked = Not miScaleChromosome1.Checked
        Dim Chromo As Integer
        Chromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        ' The scaling tick is toggled and the current chromosome is redrawn. A tab tagged 24 is
        ' not redrawn.
        If Chromo <> 24 Then Image_Paint(Chromo.ToString)
    End Sub

    Private Sub miHighHetero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHighHetero.Click
        miHighHetero.Checked = Not miHighHetero.Checked
        ' Stores the tick state in bHeterolast, then redraws the current chromosome unless its tag
        ' is 24.
        bHeterolast = miHighHetero.Checked
        Dim Chromo As Integer
        Chromo = CInt(TabControl1.TabPages(TabControl1.SelectedIndex).Tag)
        If Chromo <> 24 Then Image_Paint(Chromo.ToString)
    End Sub

#End Region

    ''' <summary>
    ''' Shared handler for the six colour items that set the homozygous-region brush colour.
    ''' </summary>
    Private Sub miHomoM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHomoMBlack.Click, miHomoMWhite.Click, miHomoMred.Click, miHomoMYellow.Click, miHomoMGreen.Click, miHomoMBlue.Click
        Dim mi, mis As MenuItem
        mi = sender
        ' Clears every tick in the same parent menu, so only the clicked colour stays checked.
        For Each mis In mi.Parent.MenuItems
            mis.Checked = False
        Next
        mi.Checked = True
        ' The colour is chosen by the item's text. Text that matches no case leaves the brush
        ' colour unchanged, but still redraws.
        Select Case CType(sender, MenuItem).Text
            Case "Black" : bHomo.Color = Color.Black
            Case "White" : bHomo.Color = Color.White
            Case "Red" : bHomo.Color = Color.Red
            Case "Yellow" : bHomo.Color = Color.Yellow
            Case "Blue" : bHomo.Color = Color.Blue
            Case "Green" : bHomo.Color = Color.Green
        End Select
        ' Redraws the chromosome so the new colour takes effect immediately.
        RedrawChromo()
    End Sub

#Region " Windows Form Designer generated code "
#End Region

End Class
