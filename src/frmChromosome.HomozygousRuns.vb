' Handles menu choices on the chromosome form and exports a histogram of homozygous run lengths to
' a tab-separated file. The colour and order menu handlers act as radio groups. Each one unchecks
' its siblings, stores the choice in shared drawing state (bCommon, bHetero, ShowSatellites) and
' calls RedrawChromo. The homozygous-run item calls Export, which first calls CountRuns, then
' scans each SNP's per-individual SNP_Runs values on chromosomes 1 to 22 to find where runs end
' and bin their lengths. One row per bin is written, with a count for each individual and a row
' total.
Option Explicit On
Imports objSNPa
Imports System.IO

Partial Public Class frmChromosome

    Inherits System.Windows.Forms.Form
    Public Delegate Sub PassSelectionEventHandler(ByVal Chr_Selection() As String)

    ''' <summary>
    ''' ShowSatellites takes these values from the three order menu items: Last from
    ''' miOrderSNPMicro, First from miOrderMicorSNP and Donot from miOrderSNPsOnly.
    ''' </summary>
    Public Enum Order
        Last = 0
        First = 1
        Donot = 2
    End Enum

    Public Enum SNPJob
        Typical = 1
        Patient = 2
        HeteroSNP = 3
        HomoSNP = 4
        NoCallSNP = 5
        Average = 6
    End Enum

   
    ''' <summary>
    ''' Unchecking every sibling and then checking the sender makes these items behave as one radio
    ''' group. The colour is chosen by matching the item's Text, so an item whose text matches no
    ''' Case label leaves bCommon unchanged but still redraws.
    ''' </summary>
    Private Sub miFounderM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFounderMRed.Click, miFounderMBlack.Click, miFounderMWhite.Click, miFounderMBlue.Click, miFounderMYellow.Click, miFounderMGreen.Click
        Dim MI As MenuItem
        Dim Mitem As MenuItem = CType(sender, MenuItem)
        For Each MI In Mitem.Parent.MenuItems
            MI.Checked = False
        Next
        Mitem.Checked = True

        Select Case CType(sender, System.Windows.Forms.MenuItem).Text
            Case "Black"
                bCommon.Color = System.Drawing.Color.Black
            Case "White"
                bCommon.Color = System.Drawing.Color.White
            Case "Red"
                bCommon.Color = System.Drawing.Color.Red
            Case "Yellow"
                bCommon.Color = System.Drawing.Color.Yellow
            Case "Blue"
                bCommon.Color = System.Drawing.Color.Blue
            Case "Green"
                bCommon.Color = System.Drawing.Color.Green
        End Select
        Me.RedrawChromo()
    End Sub
    ''' <summary>
    ''' Same radio pattern as miFounderM_Click, but the chosen colour goes to bHetero.
    ''' </summary>
    Private Sub mibHeteroM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHeteroMRed.Click, miHeteroMBlack.Click, miHeteroMWhite.Click, miHeteroMBlue.Click, miHeteroMYellow.Click, miHeteroMGreen.Click
        Dim MI As MenuItem
        Dim Mitem As MenuItem = CType(sender, MenuItem)
        For Each MI In Mitem.Parent.MenuItems
            MI.Checked = False
        Next
        Mitem.Checked = True

        Select Case CType(sender, System.Windows.Forms.MenuItem).Text
            Case "Black"
                bHetero.Color = System.Drawing.Color.Black
            Case "White"
                bHetero.Color = System.Drawing.Color.White
            Case "Red"
                bHetero.Color = System.Drawing.Color.Red
            Case "Yellow"
                bHetero.Color = System.Drawing.Color.Yellow
            Case "Blue"
                bHetero.Color = System.Drawing.Color.Blue
            Case "Green"
                bHetero.Color = System.Drawing.Color.Green
        End Select
        Me.RedrawChromo()
    End Sub


    ''' <summary>
    ''' Sets ShowSatellites to Order.Last and redraws; the next two handlers differ only in the
    ''' Order value they store.
    ''' </summary>
    Private Sub miOrderSNPMicro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miOrderSNPMicro.Click


        Dim MI As MenuItem
        Dim Mitem As MenuItem = CType(sender, MenuItem)
        For Each MI In Mitem.Parent.MenuItems
            MI.Checked = False
        Next
        Mitem.Checked = True
        ShowSatellites = Order.Last
        RedrawChromo()

    End Sub

    Private Sub miOrderMicorSNP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miOrderMicorSNP.Click
        Dim MI As MenuItem
        Dim Mitem As MenuItem = CType(sender, MenuItem)
        For Each MI In Mitem.Parent.MenuItems
            MI.Checked = False
        Next
        Mitem.Checked = True
        ShowSatellites = Order.First
        RedrawChromo()
    End Sub

    Private Sub miOrderSNPsOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miOrderSNPsOnly.Click
        Dim MI As MenuItem
        Dim Mitem As MenuItem = CType(sender, MenuItem)
        For Each MI In Mitem.Parent.MenuItems
            MI.Checked = False
        Next
        Mitem.Checked = True
        ShowSatellites = Order.Donot
        RedrawChromo()
    End Sub

    ''' <summary>
    ''' Passing False makes Export use -1 as the centromere position. Passing 0.5 as the bin width
    ''' gives 250 / 0.5 + 1 = 501, so regular bins 0 to 500 plus the catch-all row 501.
    ''' </summary>
    Private Sub miHomoRuns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHomoRuns.Click


        ' Do Not Remove Centromere.
        Export(False, 0.5)

    End Sub
    ''' <summary>
    ''' Threads one array of per-individual counters through every SNP of a chromosome in array
    ''' order. Each SNP's Runlength takes the array and returns the one passed to the next SNP.
    ''' ReDim gives each chromosome a fresh zeroed array, so counters never carry across
    ''' chromosomes.
    ''' </summary>
    Private Sub CountRuns()
        Dim chr, cnt As Integer
        Dim thisSNP() As SNP
        Dim HomozygRuns(intAffected + intUnaffected - 1) As Integer

        For chr = 1 To 22
            thisSNP = SNPArray(chr)
            ReDim HomozygRuns(intAffected + intUnaffected - 1)
            For cnt = 0 To thisSNP.GetUpperBound(0)
                HomozygRuns = thisSNP(cnt).Runlength(HomozygRuns)

            Next
        Next
    End Sub
    ''' <summary>
    ''' RemoveCentromere decides whether a run spanning the centromere has the gap across it
    ''' subtracted from its length, and interval is the bin width. Each closed run of at least
    ''' intCutOff SNPs adds one to Bp(bin, individual).
    ''' </summary>
    Private Sub Export(ByVal RemoveCentromere As Boolean, ByVal interval As Single)

        Dim sExcel As String
        Dim cnt, Chr, ps, q, r, cnt2 As Integer
        Dim CentromerePos As Double
        Dim NoIntervals As Integer
        Dim Bp(,) As Integer
        'for each chromosome   chromosome
        '    for each affected  individual
        '       snp counts For footprint
        sExcel = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save homozygous run data", "Save data as (*.xls)|*.xls")
        ' Returns without writing anything if the save dialog is cancelled or returns no name.
        If sExcel = "Cancel" OrElse sExcel = "" Then
            Return
        End If
        Dim CurrentRuns(intAffected + intUnaffected - 1), last_runs(intAffected + intUnaffected - 1) As Integer
        Dim last_SNP_pos(intAffected + intUnaffected - 1) As Double, LastRunLength As Double, LastSnp_RS(intAffected + intUnaffected - 1) As String
        Dim CurrentSnp() As SNP
        ' Bins cover 0 to 250 in steps of interval; with interval 0.1, 250 / 0.1 + 1 = 2501 bins.
        ' The 6000 cap applies only for intervals below about 0.0417.
        NoIntervals = CType(250 / interval + 1, Integer)
        If NoIntervals > 6000 Then
            NoIntervals = 6000
        End If
        ' Row NoIntervals is the catch-all: it counts runs whose bin index reaches NoIntervals and
        ' any run whose length calculation throws.
        ReDim Bp(0 To NoIntervals, 0 To intAffected + intUnaffected - 1)
        ' SNP_Runs is read in the scan below, so CountRuns is called before it.
        CountRuns()
        For Chr = 1 To 22
            CurrentSnp = SNPArray(Chr)
            If CurrentSnp.Length = 0 Then Continue For
            If RemoveCentromere Then
                CentromerePos = Centromere(Chr)
            Else
                ' With -1, the flanking test below needs a run start below -1, so lengths are
                ' normally taken straight from start to end.
                CentromerePos = -1
            End If

            ' Clearing last_runs stops a run still open at the previous chromosome's end from
            ' being closed again at this chromosome's first SNP.
            Array.Clear(last_runs, 0, intAffected + intUnaffected)

            For cnt = 0 To intAffected + intUnaffected - 1
                ' Each individual's run start defaults to the first SNP until a SNP with SNP_Runs
                ' equal to 1 replaces it.
                last_SNP_pos(cnt) = CurrentSnp(0).Position
                LastSnp_RS(cnt) = CurrentSnp(0).RS_Name
            Next
            For ps = 0 To CurrentSnp.GetUpperBound(0)


                CurrentRuns = CurrentSnp(ps).SNP_Runs
                For cnt = 0 To intAffected + intUnaffected - 1
                    ' last_runs holds the previous SNP's SNP_Runs value. A drop to 0 after a
                    ' non-zero value closes that individual's run.
                    If CurrentRuns(cnt) = 0 AndAlso last_runs(cnt) > 0 Then
                        Try
                            ' A run that starts before the centromere and is closed by a SNP after
                            ' it spans the centromere.
                            If last_SNP_pos(cnt) < CentromerePos AndAlso CurrentSnp(ps).Position > CentromerePos Then
                                'Running region flanks centromere
                                q = ps
                                ' Walks back from the closing SNP to the last SNP at or before the
                                ' centromere. q + 1 is then the first SNP past it, so
                                ' LastRunLength is the gap across the centromere.
                                While CurrentSnp(q).Position > CentromerePos And q > 0
                                    q -= 1
                                End While
                                LastRunLength = CurrentSnp(q + 1).Position - CurrentSnp(q).Position
                                ' Uses the same binning as the non-spanning case below, with the
                                ' centromere gap subtracted first.
                                r = CType(Math.Abs((CurrentSnp(ps).Position - last_SNP_pos(cnt) - LastRunLength) * 1000 \ (interval * 1000)), Integer)


                                ' Only runs that reached intCutOff SNPs are counted; shorter runs
                                ' add nothing.
                                If last_runs(cnt) >= intCutOff Then
                                    If r > NoIntervals Then
                                        Bp(NoIntervals, cnt) += 1
                                    Else
                                        Bp(r, cnt) += 1
                                    End If
                                End If


                            Else
                                ' Scaling by 1000 before the integer division gives a whole bin
                                ' index. For example, a run from 10.2 to 13.9 with interval 0.5
                                ' gives 3700 \ 500 = 7, the row labelled 3.500 to 3.9999.
                                r = CType(Math.Abs((CurrentSnp(ps).Position - last_SNP_pos(cnt)) * 1000 \ (interval * 1000)), Integer)
                                If last_runs(cnt) >= intCutOff Then

                                    If r > NoIntervals Then
                                        Bp(NoIntervals, cnt) += 1
                                    Else
                                        Bp(r, cnt) += 1
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' Any exception while computing the bin counts the run in the
                            ' catch-all row instead of dropping it.
                            Bp(NoIntervals, cnt) += 1
                        End Try
                    End If
                    ' A value of 1 marks the first SNP of a new run, so the start is recorded
                    ' there. The run's length then runs from this SNP to the first later SNP whose
                    ' value is 0.
                    If CurrentRuns(cnt) = 1 Then
                        last_SNP_pos(cnt) = CurrentSnp(ps).Position
                        LastSnp_RS(cnt) = CurrentSnp(ps).RS_Name
                    End If
                Next
                ' Copying the values keeps last_runs as its own buffer while CurrentRuns is
                ' pointed at the next SNP's array.
                Array.Copy(CurrentRuns, last_runs, intAffected + intUnaffected)

            Next
            'Do the last region on chromosome

            q = CurrentSnp.GetUpperBound(0)
            ' A run of at least intCutOff SNPs still open at the last SNP is closed there.
            For cnt = 0 To intAffected + intUnaffected - 1
                If last_runs(cnt) >= intCutOff Then
                    Try
                        ' Uses the same centromere handling as above, measured to the chromosome's
                        ' last SNP q. The separate qq keeps q on that SNP for the next individual.
                        If last_SNP_pos(cnt) < CentromerePos AndAlso CurrentSnp(q).Position > CentromerePos Then
                            'Running region flanks centromere
                            Dim qq As Integer = q
                            While CurrentSnp(qq).Position > CentromerePos And qq > 0
                                qq -= 1
                            End While
                            LastRunLength = CurrentSnp(qq + 1).Position - CurrentSnp(qq).Position
                            r = CType(Math.Abs((CurrentSnp(q).Position - last_SNP_pos(cnt) - LastRunLength) * 1000 \ (interval * 1000)), Integer)

                        Else
                            r = CType(Math.Abs((CurrentSnp(q).Position - last_SNP_pos(cnt)) * 1000 \ (interval * 1000)), Integer)
                        End If
                        ' An r equal to NoIntervals also lands in the catch-all row.
                        If r > NoIntervals Then
                            Bp(NoIntervals, cnt) += 1
                        Else
                            Bp(r, cnt) += 1
                        End If
                    Catch ex As Exception
                        Bp(NoIntervals, cnt) += 1
                    End Try
                End If
            Next

        Next

        Dim IO As IO.StreamWriter
        Try
            ' If the file cannot be opened, the user is told and nothing is written.
            IO = New System.IO.StreamWriter(sExcel)
        Catch ex As Exception
            MsgBox("Could not save the file", MsgBoxStyle.Information, "Error")
            Exit Sub
        End Try
        IO.WriteLine("Each homozygous run had at least " & intCutOff.ToString & " SNPs to be included." & vbCrLf & "At the moment a SNP with a nocall genotype is counted.")
        ' Header columns list affected IDs and then unaffected IDs, in the same index order as the
        ' Bp columns written below.
        For cnt = 0 To AffectedIDs.GetUpperBound(0)
            IO.Write(vbTab & AffectedIDs(cnt))
        Next
        For cnt = 0 To UnAffectedIDs.GetUpperBound(0)
            IO.Write(vbTab & UnAffectedIDs(cnt))

        Next
        IO.WriteLine(vbTab & vbTab & "Total number of runs")
        Dim total As Single, fract As Single
        ' Writes one row per bin; with interval 0.5, row 3 is labelled 1.500 to 1.9999. The last
        ' row is labelled like a normal bin but holds the catch-all counts. The final column sums
        ' the row across individuals, and total is reset after each row.
        For cnt2 = 0 To Bp.GetUpperBound(0)

            IO.Write(fract.ToString("F3") & " to " & (fract + interval - 0.0001).ToString("F4") & vbTab)

            fract += interval
            For cnt = 0 To intAffected + intUnaffected - 1
                IO.Write(Bp(cnt2, cnt).ToString & vbTab)
                total += Bp(cnt2, cnt)
            Next
            IO.WriteLine(vbTab & total.ToString)
            total = 0
        Next
        IO.Write(vbCrLf)
        Try

            ' Any error on close is caught and ignored.
            IO.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only toggles the check mark; nothing in this handler redraws.
    ''' </summary>
    Private Sub miShowPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miShowPosition.Click
        Me.miShowPosition.Checked = Not miShowPosition.Checked

    End Sub


    ''' <summary>
    ''' Same toggle as miShowPosition_Click, applied to the sample ID item.
    ''' </summary>
    Private Sub miShowSampleID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miShowSampleID.Click
        miShowSampleID.Checked = Not miShowSampleID.Checked
    End Sub
End Class
