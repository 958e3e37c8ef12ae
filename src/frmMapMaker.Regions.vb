Imports System.IO


Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form

    Private Sub btnMicoImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMicoImport.Click
        Dim inFile As String

        inFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Open genotype data", "Genotype Data. (*.gen)|*.gen")
        ' FileString returns "Cancel" or an empty string when no file was chosen.
        If inFile = "Cancel" Or inFile = "" Then Exit Sub

        Dim sReader As StreamReader

        'SNPChromosome may contain the chromosome number and a marker name

        Dim lineIn, SNPChromosome As String
        Dim IDs(), markerInfo(), SNPResults() As String
        Dim boolAffected() As Boolean
        Dim iChromo As Integer

        Dim SNP As SNP


        SNPChromosome = ""

        Try
            sReader = New StreamReader(inFile)

            Do 'Loop until the first line start with "~"
                lineIn = sReader.ReadLine
                If sReader.Peek() <= 0 Then Exit Sub
            Loop Until lineIn.StartsWith("~")
            'This will be the patient codes.
            'First chacter is ~, followed by tab delimited sample codes
            If lineIn.StartsWith("~") Then
                ' Drop the "~" and keep the tab-separated sample codes in file order. The genotype
                ' columns follow this same order.
                IDs = lineIn.Substring(1).Split(vbTab)
                ReDim boolAffected(IDs.GetUpperBound(0))
                For iID As Integer = 0 To IDs.GetUpperBound(0)
                    ' Every sample code on the "~" line must be a key in ColKids. Otherwise the
                    ' lookup fails and the outer Catch ends the import with a message.
                    boolAffected(iID) = CType(ColKids(IDs(iID)), Person).Affected
                Next
            Else
                Exit Sub
            End If

            lineIn = sReader.ReadLine()

            ' Old microsatellites are cleared only once a "£" marker line follows the sample line,
            ' so a file with no markers leaves the existing data unchanged.
            If lineIn.StartsWith("£") Then 'If the next line starts with £, then remove all of the microsatelites from our data. We will add the new data for the region to the end of the existing data
                For iChromosome As Integer = 1 To 23
                    For Each SNP In cSNP(iChromosome)
                        If SNP.Type = MarkerType.Microsatellite Then
                            cSNP(iChromosome).Remove(SNP.RS_Name)
                        End If
                    Next
                Next
            Else
                Exit Sub
            End If

            While lineIn.StartsWith("£") 'While first character is £ do something
                'The first line should contain #, marker name, chromosome, base position

                markerInfo = lineIn.Substring(1).Split(vbTab)
                ' The genotypes start at the sixth field, so a line whose upper bound is 7 gives
                ' an array with upper bound 2 holding fields 5, 6 and 7. Each marker line needs at
                ' least six fields.
                SNPResults = New String(markerInfo.GetUpperBound(0) - 5) {}
                Array.Copy(markerInfo, 5, SNPResults, 0, markerInfo.GetUpperBound(0) - 4) 'Copy the genotypes to the array SNPResult, these start from the 6th element

                SNP = New Microsatellite(markerInfo(0).ToUpper, IDs, SNPResults, markerInfo(2), markerInfo(3), markerInfo(4), boolAffected)

                iChromo = CType(markerInfo(2), Integer) 'Get the chromosome number from the chromosome text
                ' Count is read before Add, so Place is the zero-based position the marker takes
                ' in the collection.
                SNP.Place = cSNP(iChromo).Count 'Mark where it was added to the collection, so we can find it when we right click and remove
                ' The key is the upper-cased marker name. If that name already exists on the same
                ' chromosome, Add throws and the import ends in the outer Catch with a message.
                cSNP(iChromo).Add(SNP, markerInfo(0).ToUpper) 'Add it the the collection

                SNP = Nothing 'Cleanup

                ' This builds pairs such as ":5|D5S1:7|D7S2", which are split later to fill the
                ' marker lists.
                SNPChromosome &= ":" & markerInfo(2) & "|" & markerInfo(0).ToUpper

                lineIn = sReader.ReadLine
                ' In VB a Nothing string equals "", so the end of the file also ends the marker
                ' block, just like a blank line.
                If lineIn = "" Then Exit While
            End While


            If SNPChromosome <> "" Then
                Try

                    ' Skipping the leading colon keeps an empty first element out of the array.
                    ' For example, ":5|A:7|B" gives {"5|A", "7|B"}.
                    Microsatellites = SNPChromosome.Substring(1).Split(":") '1 to ignore the leading :, so we only split the chromsome name and marker name

                    For iChromo = 0 To Microsatellites.GetUpperBound(0)
                        ' The pipe after the chromosome text stops "1|" from matching "11|D11S4".
                        If Microsatellites(iChromo).IndexOf((cboChromo.SelectedIndex + 1) & "|") = 0 Then 'Only add markers for the selected chromosome. If nothing is selected, nothing will ever be displayed!
                            cboMicro.Items.Add(Microsatellites(iChromo).Substring(Microsatellites(iChromo).IndexOf("|") + 1))
                            cboMicroADD.Items.Add(Microsatellites(iChromo).Substring(Microsatellites(iChromo).IndexOf("|") + 1))
                        End If
                    Next


                    If cboMicro.Items.Count > 0 Then
                        cboMicro.SelectedIndex = 0
                        cboMicroADD.SelectedIndex = 0
                        btnMicroUpdate.Enabled = True
                        btnDelete.Enabled = True
                        If cboPatientID.Items.Count > 0 Then
                            btnAddgenotype.Enabled = True
                        Else
                            btnAddgenotype.Enabled = False
                        End If

                    Else
                        btnMicroUpdate.Enabled = False
                        btnDelete.Enabled = False
                        btnAddgenotype.Enabled = False
                    End If
                    ' Setting index 1 and then 0 makes SelectedIndexChanged fire even when 0 was
                    ' already selected. The list needs at least two items for this.
                    cboChromoADD.SelectedIndex = 1
                    cboChromoADD.SelectedIndex = 0

                    cboChromo.SelectedIndex = 1
                    cboChromo.SelectedIndex = 0
                Catch ex As Exception


                End Try


            End If


        Catch ioex As IOException

            MsgBox("Could not open file, it may be open in another programme", MsgBoxStyle.Information, "File error")
        Catch ex As Exception
            MsgBox("An error occured importing this file, the microsatellites may be incomplete." & vbNewLine & ex.Message, MsgBoxStyle.Information, "File error")
        Finally
            Try
                ' If the file never opened, sReader is Nothing, and the error from Close is
                ' swallowed here.
                sReader.Close()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Delete and export follow the list, so emptying the list also disables both buttons.
    ''' </summary>
    Private Sub cboPicDraw_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPicDraw.EnabledChanged
        btnDeleteRegion.Enabled = cboPicDraw.Enabled
        btnExportregions.Enabled = cboPicDraw.Enabled
    End Sub


    Private Sub cboPicDraw_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPicDraw.SelectedIndexChanged
    End Sub

#Region "Region adding"
    Private Sub cboChromosome_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChromosome.SelectedIndexChanged
        buttons()
    End Sub

    Private Sub txtStart_End_Region_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStartRegion.KeyDown, txtEndregion.KeyDown
        Dim KeyGUIText As Char = Chr(e.KeyCode)
        If Not Char.IsDigit(KeyGUIText) And Not e.KeyCode = Keys.Left And Not e.KeyCode = Keys.Right And Not e.KeyCode = Keys.Back And Not e.KeyCode = Keys.Delete Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub txtStartRegion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartRegion.TextChanged
        buttons()
    End Sub

    Private Sub txtEndregion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEndregion.TextChanged
        buttons()
    End Sub

    Private Sub btnDeleteRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRegion.Click
        cboPicDraw.Items.Remove(cboPicDraw.Text)
        ' Disabling the list here also disables delete and export through EnabledChanged.
        If cboPicDraw.Items.Count = 0 Then
            cboPicDraw.Enabled = False
        Else
            cboPicDraw.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnAddRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRegion.Click
        Dim addRegion As String

        ' The list index is used as the chromosome number, and index 0 is never added because
        ' buttons() disables Add for it. Index 5 with 100 and 900 gives "5 at 100 to 900 Mb.", six
        ' space-separated words in the format the import reads.
        If cboChromosome.SelectedIndex = 23 Then
            addRegion = "X" & " at " & txtStartRegion.Text & " to " & txtEndregion.Text & " Mb."
        Else
            addRegion = CType(cboChromosome.SelectedIndex, String) & " at " & txtStartRegion.Text & " to " & txtEndregion.Text & " Mb."
        End If

        cboChromosome.SelectedIndex = 0
        txtEndregion.Clear()
        txtStartRegion.Clear()
        cboChromosome.Enabled = True
        cboPicDraw.Items.Add(addRegion)
        ' The first item is selected after every add, whatever position the new region took.
        cboPicDraw.SelectedIndex = 0 'Comment this so that the next region is inserted at the start
        cboPicDraw.Enabled = True


    End Sub

    Private Sub buttons()
        lblRegionError.Visible = False
        lblSmallRegion.Visible = False
        Dim iStartPos, iEndPos As Integer

        If cboChromosome.SelectedIndex = 0 Then
            btnAddRegion.Enabled = False
        ElseIf txtStartRegion.Text = "" Then
            btnAddRegion.Enabled = False
        ElseIf txtEndregion.Text = "" Then
            btnAddRegion.Enabled = False
        Else
            Try
                ' Text that is not a number or is too large for Integer goes to the Catch and
                ' disables Add.
                iStartPos = CType(txtStartRegion.Text, Integer)
                iEndPos = CType(txtEndregion.Text, Integer)


                ' Equal start and end positions are rejected along with reversed ones.
                If iStartPos >= iEndPos Then 'Ending position must be greater than starting position
                    lblRegionError.Visible = True
                    btnAddRegion.Enabled = False
                    Exit Sub
                ElseIf (iEndPos - iStartPos) <= 200000 Then 'Generally regions much less than 200 Mb look better on the plot, so warn the user
                    lblSmallRegion.Visible = True
                End If
            Catch ex As Exception
                btnAddRegion.Enabled = False
                Exit Sub
            End Try
            btnAddRegion.Enabled = True
        End If
    End Sub

    Private Sub btnImportRegions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportRegions.Click
        Dim openFile As String
        Dim sReader As StreamReader

        Dim regionData() As String
        Dim regionLine As String
        Dim tryRegion As Single

        openFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Select the regions file", "Regions (*.txt)|*.txt")

        If openFile = "Cancel" Then Exit Sub
        If openFile = "" Then Exit Sub

        Try


            If cboPicDraw.Items.Count > 0 Then

                If MsgBox("Do you want to keep the current regions?", MsgBoxStyle.YesNo, "Import regions") = vbNo Then
                    cboPicDraw.Items.Clear()
                End If
            End If

            sReader = New StreamReader(openFile)

            While sReader.Peek() > 0
                regionLine = sReader.ReadLine
                ' Expected words: chromosome, "at", start, "to", end, "Mb.".
                regionData = regionLine.Split(" ") 'The required format is the same as the output from graphics, these are the text values displayed in the list box
                If regionData.Length = 6 Then
                    Try
                        ' X is swapped for 23 only for this numeric check. The line is stored
                        ' exactly as read.
                        tryRegion = CSng(regionData(0).ToUpper.Replace("X", "23")) 'This tests that the chromosome label can be changed into numeric data. Otherwise go to the catch.  The conversion with replace is just incase there is an X chromsome entry
                        tryRegion = CSng(regionData(2)) 'Tests that the start position is a number
                        tryRegion = CSng(regionData(4)) 'Tests that the end position is a number
                        If regionData(5).ToUpper = "MB." Or regionData(5).ToUpper = "CM." Then 'Tests that the last text entry is Mb. or cM.
                            cboPicDraw.Items.Add(regionLine) 'Adds the original line to the list.
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End While
            If cboPicDraw.Items.Count > 0 Then
                cboPicDraw.Enabled = True
                cboPicDraw.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox("Could not read the regions file." & vbNewLine & ex.Message, MsgBoxStyle.Information, "File error")
        Finally
            Try
                sReader.Close()
            Catch ex As Exception

            End Try

        End Try

    End Sub

    Private Sub btnExportRegions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportregions.Click
        Dim SaveFile As String
        Dim sWrite As StreamWriter
        Dim RegionCount As Integer
        SaveFile = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Select the regions file", "Regions (*.txt)|*.txt")

        If SaveFile = "Cancel" Then Exit Sub
        If SaveFile = "" Then Exit Sub

        Try
            ' An existing file is overwritten with the current list.
            sWrite = New IO.StreamWriter(SaveFile, False) 'NO append, save from scratch

            For RegionCount = 0 To cboPicDraw.Items.Count - 1
                sWrite.WriteLine(cboPicDraw.Items.Item(RegionCount).ToString)
            Next
        Catch ex As Exception
            MsgBox("Could not save the regions file." & vbNewLine & ex.Message, MsgBoxStyle.Information, "File error")
        Finally
            Try
                sWrite.Close()
            Catch ex As Exception

            End Try

        End Try

    End Sub

#End Region  'End of region code

    ''' <summary>
    ''' The import uses this to pick out microsatellites, so SNP markers stay when the old
    ''' microsatellites are cleared.
    ''' </summary>
    Public Enum MarkerType As Integer
        SNP = 0
        Microsatellite = 1
    End Enum

    Private Enum Population As Integer
        All = 1
        Asian = 2
        African = 3
        Western = 4
    End Enum

    Private Enum eSNPData As Integer
        OneFile = 1
        AllData = 2
        MinData = 3
    End Enum

End Class
