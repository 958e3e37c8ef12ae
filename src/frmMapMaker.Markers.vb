' Lets the user attach one or two chip data files to a new or existing patient, edit the list of
' microsatellite markers for each chromosome, type genotypes for a patient at a marker, and write
' a genotype template. Three pieces of shared state must stay in step: ColKids holds Person
' objects keyed by their ID string, Microsatellites is a string array of "chromosome|name"
' entries, and cSNP(chromosome) holds Microsatellite objects keyed by name. Adding a marker
' appends to both Microsatellites and cSNP, and deleting removes it from both, with UpdateMarkers
' then rebuilding the combo boxes. File labels keep the bare file name in Text and the full path
' in Tag, and btnFileAdd_Click copies the Tags onto the patient.
Imports System.IO

Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form


    Private Sub btnDataFile2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataFile2.Click
        Dim File1 As String
        ' A result of "Cancel" or "" counts as no choice and clears the slot. Otherwise Text gets
        ' the part after the last backslash and Tag gets the full path. With no backslash,
        ' LastIndexOf returns -1, so +1 gives 0 and the whole string is shown.
        File1 = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Affymetrix data file.", "Affymetrix file. (*.xls)|*.xls|Tab file. (*.txt)|*.txt")
        If File1 = "Cancel" Or File1 = "" Then
            lblFileName2.Text = ""
            lblFileName2.Tag = ""
            btnClear2.Enabled = False
        Else
            lblFileName2.Text = File1.Substring(File1.LastIndexOf("\") + 1)
            lblFileName2.Tag = File1
            btnClear2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds one line per person who has at least one file, such as "Name: a.xls, b.txt", and
    ''' shows all the lines in a single message.
    ''' </summary>
    Private Sub btnList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnList.Click
        Dim strFiles As String = ""
        Dim Persons, File1, File2 As String
        Dim strFamily As String = ""
        Dim p As Person
        For Each p In ColKids
            If Not String.IsNullOrEmpty(p.File1) Or Not String.IsNullOrEmpty(p.File2) Then
                Persons = p.FullName(True)
                If Not String.IsNullOrEmpty(p.File1) Then File1 = p.File1.Substring(p.File1.LastIndexOf("\") + 1)
                If Not String.IsNullOrEmpty(p.File2) Then File2 = p.File2.Substring(p.File2.LastIndexOf("\") + 1)
                ' Either name can stand alone. When both exist they are joined as "File1, File2".
                If Not String.IsNullOrEmpty(File1) Then strFamily = File1
                If Not String.IsNullOrEmpty(File1) AndAlso Not String.IsNullOrEmpty(p.File2) Then
                    strFamily &= ", " & File2
                ElseIf Not String.IsNullOrEmpty(p.File2) Then
                    strFamily = File2
                End If
                strFiles &= vbCrLf & Persons & ": " & strFamily
                strFamily = ""
                ' File1 and File2 are only assigned when the person has that file, so resetting
                ' them here keeps one person's names out of the next person's line.
                File1 = ""
                File2 = ""
            End If
        Next
        If strFiles = "" Then
            MsgBox("No files have been added to the analysis.", MsgBoxStyle.Information, "No files")
        Else
            MsgBox("Files added to the analysis:" & strFiles, MsgBoxStyle.Information, "Files in analysis")
        End If
    End Sub

#Region " SNPChip file "

    Private Sub btnFileAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileAdd.Click
        Dim NewID As Integer = 1
        ' Picks the smallest positive ID whose string key is not yet in ColKids. For example, with
        ' keys "1", "2" and "4" taken, NewID ends at 3.
        Do While ColKids.Contains(NewID.ToString)
            NewID += 1
        Loop
        Dim Pat As Person
        If CStr(lblFileName1.Tag) = "" And CStr(lblFileName2.Tag) = "" Then
            MsgBox("No files have been selected.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No files")
            Exit Sub
        End If
        For Each Pat In ColKids 'Already added in file.
            ' Rejects only an exact match of both paths on one person, so reusing one file with a
            ' different second file is allowed.
            If CStr(lblFileName1.Tag) = Pat.File1 And CStr(lblFileName2.Tag) = Pat.File2 Then
                MsgBox("This file has been selected before.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Duplicate file")
                Exit Sub
            End If
        Next
        Dim blnNew As Boolean
        ' Any text other than the two fixed "new" choices is used as an existing patient's key in
        ' ColKids.
        If cboPatFile.Text.ToLower = "new affected patient" Then
            Pat = New Person(NewID, True, True, 10000, 20000, 0, Person.PersonGender.Male, 30)
            Pat.P = 0
            ' The new ID goes into all four patient combo boxes, so it can be picked right away as
            ' a patient, a father or a genotype owner.
            cboPatFile.Items.Add(NewID.ToString)
            cboFather.Items.Add(NewID.ToString)
            cboPatientID.Items.Add(NewID.ToString)
            cboPatMicro.Items.Add(NewID.ToString)
            blnNew = True
        ElseIf cboPatFile.Text.ToLower = "new unaffected patient" Then
            Pat = New Person(NewID, True, False, 10000, 20000, 0, Person.PersonGender.Male, 30)
            Pat.P = 0
            cboPatFile.Items.Add(NewID.ToString)
            cboFather.Items.Add(NewID.ToString)
            cboPatientID.Items.Add(NewID.ToString)
            cboPatMicro.Items.Add(NewID.ToString)
            blnNew = True
        Else
            Pat = CType(ColKids(cboPatFile.Text.Trim), Person)
        End If
        Pat.File1 = CType(lblFileName1.Tag, String)
        Pat.File2 = CType(lblFileName2.Tag, String)
        ' The key is the ID string, the same form the NewID search checks with Contains.
        If blnNew Then ColKids.Add(Pat, Pat.ID.ToString)
        'Delete SNPs if already added.
        DeleteSNPs(Pat.ID, Pat.Affected)
        ' After the patient's SNPs are deleted, each non-empty slot is loaded through AddSNPFile
        ' with its slot number (1 or 2). CheckAdded then runs once for the patient.
        If Pat.File1 <> "" Then AddSNPFile(Pat, True, 1)
        If Pat.File2 <> "" Then AddSNPFile(Pat, True, 2)
        CheckAdded(Pat.ID, Pat.Affected)

        ' Resets the entry fields for the next patient. The clear buttons are disabled because
        ' both Tags are now empty.
        txtFirstName.Clear()
        txtLastName.Clear()
        rboMale.Checked = False
        rboFemale.Checked = False

        btnAddP.Text = "Add."
        lblFileName1.Tag = ""
        lblFileName1.Text = ""
        lblFileName2.Tag = ""
        lblFileName2.Text = ""
        btnClear1.Enabled = False
        btnClear2.Enabled = False
    End Sub

    Private Sub cboPatFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPatFile.SelectedIndexChanged
        ' Both "new" choices empty the file slots, so no earlier patient's paths are carried into
        ' btnFileAdd_Click.
        If cboPatFile.Text.ToLower = "new affected patient" Then
            lblDetails.Text = cboPatFile.Text
            lblFileName1.Text = ""
            lblFileName1.Tag = ""
            lblFileName2.Text = ""
            lblFileName2.Tag = ""
            btnClear1.Enabled = False
            btnClear2.Enabled = False
        ElseIf cboPatFile.Text.ToLower = "new unaffected patient" Then
            lblDetails.Text = cboPatFile.Text
            lblFileName1.Text = ""
            lblFileName1.Tag = ""
            lblFileName2.Text = ""
            lblFileName2.Tag = ""
            btnClear1.Enabled = False
            btnClear2.Enabled = False
        ElseIf ColKids.Contains(cboPatFile.Text.Trim) Then
            Dim Pat As Person = CType(ColKids(cboPatFile.Text.Trim), Person)
            Dim blnAffected As String
            If Pat.Affected Then
                blnAffected = "Affected"
            Else : blnAffected = "UNaffected"
            End If
            Dim strFile As String
            lblDetails.Text = blnAffected & ":  Patient ID = " & Pat.ID.ToString & _
            " (fullname = " & Pat.FullName(True) & _
            ") Fathers ID = " & CStr(Pat.Father) & _
            " and mothers ID = " & CStr(Pat.Mother) & "."
            ' Uses the same Text/Tag split as the browse handler, so btnFileAdd_Click gets the
            ' patient's stored full paths back if the user adds again without browsing.
            strFile = Pat.File1
            If strFile = "" Then
                lblFileName1.Text = ""
                lblFileName1.Tag = ""
                btnClear1.Enabled = False
            Else
                lblFileName1.Text = strFile.Substring(strFile.LastIndexOf("\") + 1)
                lblFileName1.Tag = strFile
                btnClear1.Enabled = True
            End If
            strFile = Pat.File2
            If strFile = "" Then
                lblFileName2.Text = ""
                lblFileName2.Tag = ""
                btnClear2.Enabled = False
            Else
                lblFileName2.Text = strFile.Substring(strFile.LastIndexOf("\") + 1)
                lblFileName2.Tag = strFile
                btnClear2.Enabled = True
            End If
        End If
    End Sub

#End Region

#Region " Add new markers Check"

    ''' <summary>
    ''' The chromosome number is the list position plus one. Only markers on that chromosome are
    ''' listed.
    ''' </summary>
    Private Sub cboChromo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChromo.SelectedIndexChanged
        If Microsatellites Is Nothing Then Exit Sub
        cboMicro.Items.Clear()
        txtMB.Text = ""
        txtcM.Text = ""
        Dim i As Integer
        For i = 0 To Microsatellites.GetUpperBound(0)
            ' The match must start at position 0, so for chromosome 1 the prefix "1|" matches
            ' "1|D1S1" but not "11|D11S2", where IndexOf returns 1.
            If Microsatellites(i).IndexOf((cboChromo.SelectedIndex + 1) & "|") = 0 Then
                cboMicro.Items.Add(Microsatellites(i).Substring(Microsatellites(i).IndexOf("|") + 1))
            End If
        Next
        If cboMicro.Items.Count > 0 Then
            ' Setting the index fires cboMicro_SelectedIndexChanged, which fills the Mb and cM
            ' boxes for the first marker.
            cboMicro.SelectedIndex = 0
            btnDelete.Enabled = True
            btnMicroUpdate.Enabled = True
        Else
            cboMicro.Text = ""
            btnDelete.Enabled = False
            btnMicroUpdate.Enabled = False
        End If
    End Sub

    Private Sub cboMicro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMicro.SelectedIndexChanged
        If cboMicro.Text = "" Then
            txtMB.Text = ""
            txtcM.Text = ""
            Exit Sub
        End If
        Dim chromoIndex As Integer = cboChromo.SelectedIndex + 1
        ' cSNP(chromoIndex) is keyed by marker name. When the name is absent, the boxes stay as
        ' they were.
        If cSNP(chromoIndex).Contains(cboMicro.Text) Then
            Dim SNP As Microsatellite = DirectCast(cSNP(chromoIndex).Item(cboMicro.Text), Microsatellite)
            txtMB.Text = SNP.Mb_Distance.ToString
            txtcM.Text = SNP.cM_Distance.ToString
        End If
    End Sub

    ''' <summary>
    ''' This handler also runs when cboChromo changes, but it always filters by cboChromoADD. A
    ''' cboChromo change therefore rebuilds the add list for whatever chromosome cboChromoADD shows.
    ''' </summary>
    Private Sub cboChromoAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChromoADD.SelectedIndexChanged, cboChromo.SelectedIndexChanged
        If Microsatellites Is Nothing Then Exit Sub
        cboMicroADD.Items.Clear()
        Dim i As Integer
        For i = 0 To Microsatellites.GetUpperBound(0)
            If Microsatellites(i).IndexOf((cboChromoADD.SelectedIndex + 1) & "|") = 0 Then
                cboMicroADD.Items.Add(Microsatellites(i).Substring(Microsatellites(i).IndexOf("|") + 1))
            End If
        Next
        If cboMicroADD.Items.Count > 0 Then
            cboMicroADD.SelectedIndex = 0
            btnAddgenotype.Enabled = True
        Else
            txtGenotype.Text = ""
            btnAddgenotype.Enabled = False
        End If
    End Sub

#End Region

#Region " Add new markers Add or update "

    ''' <summary>
    ''' Runs when either the marker or the patient changes and needs both to be chosen. The text
    ''' shown is SNP.Genotype for the patient's ID text. If the marker is not in cSNP, the box keeps
    ''' its old text.
    ''' </summary>
    Private Sub cboMicroAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMicroADD.SelectedIndexChanged, cboPatMicro.SelectedIndexChanged
        If cboMicroADD.Text = "" Or cboPatMicro.Text = "" Then
            txtGenotype.Text = ""
            btnAddgenotype.Enabled = False
            Exit Sub
        End If
        Dim chromoIndex As Integer = cboChromoADD.SelectedIndex + 1
        Dim SNP As Microsatellite
        Dim strGeno As String = cboPatMicro.Text
        If cSNP(chromoIndex).Contains(cboMicroADD.Text) Then 'Same SNP, different patient
            SNP = CType(cSNP(chromoIndex).Item(cboMicroADD.Text), Microsatellite)
            strGeno = SNP.Genotype(cboPatMicro.Text)
            txtGenotype.Text = strGeno
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both buttons: blnSameUpdate is True for Add, which needs a new name, and
    ''' False for Update, which needs an existing one.
    ''' </summary>
    Private Sub btnMicroUpdate_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMicroUpdate.Click, btnMicroAdd.Click
        If txtMB.Text.Trim = "" Or cboMicro.Text.Trim = "" Then
            MsgBox("You must enter a name and physical position", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        Dim blnSameUpdate As Boolean
        If CType(sender, Button) Is btnMicroAdd Then blnSameUpdate = True Else blnSameUpdate = False
        Dim chromoIndex As Integer = cboChromo.SelectedIndex + 1
        Dim SNP As Microsatellite
        ' Keys are trimmed and upper-cased, so "d1s123 " and "D1S123" name the same marker.
        If cSNP(chromoIndex).Contains(cboMicro.Text.Trim.ToUpper) Then
            'the microsatellite is the same, just an update of either name, Mb or cM positions
            If blnSameUpdate Then 'new name
                MsgBox("You must enter a unique microsatellite name", MsgBoxStyle.Information, "Error")
                Exit Sub
            End If
            SNP = CType(cSNP(chromoIndex).Item(cboMicro.Text.Trim.ToUpper), Microsatellite)
            ' The object is taken out and re-inserted at the shared Add below after UpdatePlace.
            ' Microsatellites is not touched because the name is unchanged.
            cSNP(chromoIndex).Remove(cboMicro.Text.Trim.ToUpper)
            SNP.UpdatePlace(chromoIndex.ToString, txtMB.Text.Trim, txtcM.Text.Trim)
        Else 'new microsatellite
            If Not blnSameUpdate Then
                MsgBox("You must enter the name of a microsatellite already in the list", MsgBoxStyle.Information, "Error")
                ' UpdateMarkers reselects the first marker of the chromosome, replacing the name
                ' the user typed.
                UpdateMarkers()
                Exit Sub
            End If
            Dim Mb_Distance As Integer
            Dim cM_Distance As Double
            ' Commas are stripped before parsing, so "1,234,567" becomes 1234567, and a cM of
            ' "1,5" becomes 15. An empty cM counts as 0.
            Dim strcM As String = txtcM.Text.Trim.Replace(",", "")
            If strcM = "" Then strcM = "0"
            Dim strMb As String = txtMB.Text.Trim.Replace(",", "")
            Try
                ' CInt throws for text that is not a number or is outside Integer range, which
                ' lands in the Catch below.
                Mb_Distance = CInt(strMb)
                If Mb_Distance = 0 Then
                    MsgBox("The SNPs physical position must be greater than 0Mb.", MsgBoxStyle.Information, "error")
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("The SNPs physical position must be a positive whole number of bps.", MsgBoxStyle.Information, "error")
                Exit Sub
            End Try
            Try
                cM_Distance = CDbl(strcM)
            Catch ex As Exception
                MsgBox("Thes SNP genetic position must be a positive decimal number of cM.", MsgBoxStyle.Information, "error")
                Exit Sub
            End Try
            SNP = New Microsatellite(cboMicro.Text.Trim.ToUpper, chromoIndex, Mb_Distance, cM_Distance)
        End If
        ' Both the update and the new-marker paths insert here, keyed by SNP.RS_Name.
        cSNP(chromoIndex).Add(SNP, SNP.RS_Name)
        If blnSameUpdate Then
            ' Only the Add path appends a "chromosome|name" entry, so the combo lists built from
            ' Microsatellites show the new marker.
            If Microsatellites Is Nothing OrElse Microsatellites.Length = 0 Then
                ReDim Preserve Microsatellites(0)
                Microsatellites(0) = chromoIndex.ToString & "|" & SNP.RS_Name
            Else
                ' Growing to the old Length adds one slot. For example, 4 entries become upper
                ' bound 4, and the new entry goes in the last of the five slots.
                ReDim Preserve Microsatellites(Microsatellites.Length)
                Microsatellites(Microsatellites.GetUpperBound(0)) = chromoIndex.ToString & "|" & SNP.RS_Name
            End If
        End If
        ' Rebuilds both marker lists, which moves the selection to the chromosome's first marker.
        UpdateMarkers()
        btnDelete.Enabled = True
        btnMicroUpdate.Enabled = True
        btnAddgenotype.Enabled = True
    End Sub

    Private Sub txtMB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMB.KeyDown
        ' Arrow keys and comma pass through. Digit keys are checked through Chr(KeyCode), which
        ' only equals '0' to '9' for the top-row keys.
        If e.KeyValue = Keys.Right Or e.KeyValue = Keys.Left Or e.KeyValue = Keys.Oemcomma Then Exit Sub
        ' Chr of the key code is used as a character test. The minus and period codes are checked
        ' inside the numeric branch, so they are suppressed even when Char.IsNumber accepts their
        ' Chr value.
        Dim Key As Char = Chr(e.KeyCode)
        If Char.IsNumber(Key) Then
            If e.KeyValue = Keys.OemMinus Or e.KeyValue = Keys.OemPeriod Then e.SuppressKeyPress = True
        ElseIf e.KeyValue <> Keys.Back AndAlso e.KeyValue <> Keys.Delete Then
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike txtMB, any key whose Chr value is numeric is accepted outright, along with the keypad
    ''' decimal key, Backspace and Delete.
    ''' </summary>
    Private Sub txtcM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcM.KeyDown
        If e.KeyValue = Keys.Right Or e.KeyValue = Keys.Left Or e.KeyValue = Keys.Oemcomma Then Exit Sub
        Dim Key As Char = Chr(e.KeyCode)
        If Char.IsNumber(Key) Then Exit Sub
        If e.KeyValue <> Keys.Decimal AndAlso e.KeyValue <> Keys.Back AndAlso e.KeyValue <> Keys.Delete Then
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Allows digits, the OemQuestion key used for the "/" separator, Backspace, Delete and the
    ''' arrow keys. Period and comma codes are blocked inside the numeric branch.
    ''' </summary>
    Private Sub txtGenotype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenotype.KeyDown
        If e.KeyValue = Keys.Right Or e.KeyValue = Keys.Left Then Exit Sub
        Dim Key As Char = Chr(e.KeyCode)
        If Char.IsNumber(Key) Then
            If e.KeyValue = Keys.OemPeriod Or e.KeyValue = Keys.Oemcomma Then e.SuppressKeyPress = True
        ElseIf e.KeyValue <> Keys.OemQuestion AndAlso e.KeyValue <> Keys.Delete AndAlso e.KeyValue <> Keys.Back Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' With no markers at all, every marker field and button is reset and nothing is searched.
        If Microsatellites Is Nothing OrElse Microsatellites.Length = 0 Then
            txtMB.Text = "" : txtcM.Text = ""
            cboMicro.Items.Clear() : cboMicroADD.Items.Clear()
            txtGenotype.Text = ""
            btnMicroUpdate.Enabled = False : btnDelete.Enabled = False
            btnAddgenotype.Enabled = False
            Exit Sub
        End If
        txtMB.Text = "" : txtcM.Text = ""
        ' Rebuilds the exact "chromosome|name" entry format so a plain string comparison finds it.
        Dim strMicro As String = CStr(cboChromo.SelectedIndex + 1) & "|" & cboMicro.Text
        Dim i, l As Integer
        ' The copy is as large as the source and keeps entries in order. For example, deleting
        ' "1|B" from {"1|A","1|B","2|C"} gives {"1|A","2|C",Nothing}.
        Dim strTemp(Microsatellites.GetUpperBound(0)) As String
        For i = 0 To Microsatellites.GetUpperBound(0)
            If Microsatellites(i) <> strMicro Then
                strTemp(l) = Microsatellites(i)
                l += 1
            End If
        Next
        ' The last slot is empty only when at least one entry was skipped. If the name was not
        ' found, the array and cSNP stay unchanged. A one-entry list shrinks to an empty array.
        If strTemp(strTemp.GetUpperBound(0)) = "" Then
            ReDim Preserve strTemp(strTemp.GetUpperBound(0) - 1)
            Microsatellites = strTemp
            i = cboChromo.SelectedIndex + 1
            ' The cSNP removal uses the combo text as typed, without the trimming and upper-casing
            ' used when adding.
            If cSNP(i).Contains(cboMicro.Text) Then cSNP(i).Remove(cboMicro.Text)
            UpdateMarkers()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds cboMicro for cboChromo's chromosome and then cboMicroADD. Any exception while doing
    ''' so is swallowed.
    ''' </summary>
    Private Sub UpdateMarkers()
        Try
            Dim i As Integer
            cboMicro.Items.Clear() : cboMicroADD.Items.Clear()
            For i = 0 To Microsatellites.GetUpperBound(0)
                If Microsatellites(i).IndexOf((cboChromo.SelectedIndex + 1) & "|") = 0 Then
                    cboMicro.Items.Add(Microsatellites(i).Substring(Microsatellites(i).IndexOf("|") + 1))
                End If
            Next
            If cboMicro.Items.Count > 0 Then
                ' Selecting index 0 fires cboMicro_SelectedIndexChanged, which refreshes the Mb
                ' and cM boxes.
                cboMicro.SelectedIndex = 0
            Else
                cboMicro.Text = ""
                cboMicroADD.Text = ""
                txtGenotype.Text = ""
                btnMicroUpdate.Enabled = False
                btnDelete.Enabled = False
                btnAddgenotype.Enabled = False
            End If
            ' Called directly so the add-genotype marker list is rebuilt from the updated
            ' Microsatellites.
            cboChromoAdd_SelectedIndexChanged(cboChromoADD, EventArgs.Empty)
        Catch ex As Exception
            'ignore.
        End Try
    End Sub

#End Region

#Region " sort, compare, index "

    Private Sub btnAddgenotype_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddgenotype.Click
        Try
            ' Dashes are stripped first, so "--/--" becomes "/", which splits into two empty parts
            ' and is stored as missing (-1, -1).
            Dim strGeno As String = txtGenotype.Text.Trim.Replace("-", "")
            Dim tmp As Point
            Dim strOne() As String
            If strGeno.IndexOf("/") = -1 Then
                tmp.X = CInt(strGeno)
                tmp.Y = 0
            Else
                strOne = strGeno.Split(CChar("/"))
                ' A half-empty pair such as "/14" or "12/" reaches CInt("") below, throws, and
                ' ends in the error message.
                If strOne(0) = "" AndAlso strOne(1) = "" Then
                    tmp.X = -1
                    tmp.Y = -1
                Else
                    tmp.X = CInt(strOne(0))
                    tmp.Y = CInt(strOne(1))
                    ' A pair like "12/12" is stored as (12, 0), and "0/0" is turned into missing
                    ' and shown as "--/--". A bare "12" without a slash is stored as (12, 0) too.
                    If tmp.X = tmp.Y Then
                        tmp.Y = 0
                        If tmp.X = 0 Then
                            tmp.X = -1
                            tmp.Y = -1
                            txtGenotype.Text = "--/--"
                        End If
                    End If
                End If
            End If
            ' Any failed conversion or missing marker falls into the single catch.
            Dim SNP As Microsatellite = DirectCast(cSNP(cboChromoADD.SelectedIndex + 1).Item(cboMicroADD.Text), Microsatellite)
            ' The patient ID comes from cboPatMicro and must parse as an Integer. A missing marker
            ' key or a bad number also ends in the Catch.
            SNP.UpdateGenotype(CInt(cboPatMicro.Text), tmp)
        Catch ex As Exception
            MsgBox("Could not update the patients genotype.", MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    Private Sub btnMicroTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMicroTemplate.Click
        Dim File1 As String
        File1 = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Create temple as?", "Genotype data file. (*.gen)|*.gen")
        ' The same "Cancel" or empty result as the open dialog means the user backed out.
        If File1 = "Cancel" Or File1 = "" Then Exit Sub
        Try
            SaveFile(File1)
        Catch ex As Exception
            MsgBox("Template not saved due to an error.", MsgBoxStyle.Information, "Error.")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one tab-separated line per person with files, then a "~" line of their IDs, then one
    ''' exported line per microsatellite on chromosomes 1 to 23.
    ''' </summary>
    Private Sub SaveFile(ByVal strDataBase As String)
        Dim file As StreamWriter
        Dim i, T, n As Integer
        Dim strLine As String
        Dim strArray As String()
        ' The first pass counts people with at least one file, so the ID array can be sized before
        ' writing.
        For Each Pat As Person In ColKids
            If Pat.File1 <> "" Or Pat.File2 <> "" Then T += 1
        Next
        ' When T is 0, this gives an empty array with upper bound -1.
        ReDim strArray(T - 1)
        Try
            file = New StreamWriter(strDataBase, False)
            i = 0
            strLine = ""
            For Each Pat As Person In ColKids
                If Pat.File1 <> "" Or Pat.File2 <> "" Then
                    '##, ID, Father, Mother, Gender, Firstname, Lastname, Affected, file 1 and file 2.
                    strLine = ":" & Pat.ID.ToString
                    ' A Father value of 10000, or any negative one, is written as "0" for both
                    ' father and mother.
                    If Pat.Father = 10000 Then
                        strLine &= vbTab & "0"
                        strLine &= vbTab & "0"
                    ElseIf Pat.Father < 0 Then
                        strLine &= vbTab & "0"
                        strLine &= vbTab & "0"
                    Else
                        strLine &= vbTab & Pat.Father.ToString
                        strLine &= vbTab & Pat.Mother.ToString
                    End If
                    ' Any gender other than Male is written as "Female".
                    If Pat.Gender = Person.PersonGender.Male Then
                        strLine &= vbTab & "Male"
                    Else
                        strLine &= vbTab & "Female"
                    End If
                    'firstname lastname
                    strLine &= vbTab & Pat.FirstName.ToString
                    strLine &= vbTab & Pat.LastName.ToString
                    ' A Boolean's ToString writes "True" or "False".
                    strLine &= vbTab & Pat.Affected.ToString
                    'file1 file2
                    strLine &= vbTab & Pat.File1
                    strLine &= vbTab & Pat.File2
                    ' IDs are collected in the same order as the person lines, and the same array
                    ' is passed to each Export call.
                    strArray(i) = Pat.ID.ToString
                    i += 1
                    file.WriteLine(strLine)
                End If
            Next
            strLine = ""
            ' Joins the IDs with leading tabs, then drops the first tab. For example, IDs 3 and 7
            ' give "~3" & vbTab & "7".
            For i = 0 To strArray.GetUpperBound(0)
                strLine &= vbTab & strArray(i)
            Next
            ' With no such people, strLine stays "" and Substring(1) throws. The Catch passes the
            ' error to the caller, which says the template was not saved.
            file.WriteLine("~" & strLine.Substring(1))
            'save microsatellites
            SortArrays(-1)
            ' Runs after SortArrays(-1). T is reused here as the chromosome counter, since the
            ' person count is no longer needed.
            For T = 1 To 23 'chromosome
                Dim arrMap As SNP() = SNPArray(T) 'SNP
                For n = 0 To arrMap.GetUpperBound(0)
                    If arrMap(n).Type = MarkerType.Microsatellite Then
                        ' Only markers whose Type is Microsatellite are exported. Other marker
                        ' types in SNPArray are skipped.
                        file.WriteLine(DirectCast(arrMap(n), Microsatellite).Export(strArray))
                    End If
                Next
            Next
        Catch ex As Exception
            ' Rethrows so btnMicroTemplate_Click shows its "not saved" message.
            Throw
        Finally
            Try
                ' Close has its own Try. If the StreamWriter was never created, file is Nothing
                ' and the resulting error is swallowed instead of hiding the original one.
                file.Close()
            Catch ex As Exception
            End Try
        End Try
    End Sub

#End Region
End Class
