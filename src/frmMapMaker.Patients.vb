Option Explicit On 
Imports System.IO
Imports System.Data.OleDb
Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form

    ' ****************************************************************************
    ' ****************************************************************************
    ' ****************************************************************************
    ' ** This file contains all the code connected with the adding of cases and
    ' ** controls, add of SNP data files.
    ' ***************************************************************************
    ' ***************************************************************************
    ' ***************************************************************************

#Region " Form load "
    Private Sub frmMapMaker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim zone As System.Security.Policy.Zone
        ' The zone of the program folder only triggers a warning. MyComputer and Trusted fall to
        ' Case Else without a message, and loading continues in every case.
        zone = System.Security.Policy.Zone.CreateFromUrl(My.Application.Info.DirectoryPath)
        Select Case zone.SecurityZone.ToString.ToUpper
            Case "Internet".ToUpper, _
                 "Intranet".ToUpper
                MsgBox("The programme is running from the " & zone.SecurityZone.ToString & "." & vbNewLine & _
                       "Depending on your computer settings the programme may not be able to open and/or save files." & vbNewLine & _
                       "If the programme does not respond when you try to open or save a file move the programme file to your desktop and retry.", MsgBoxStyle.Information, "Untrusted site")
            Case "NoZone".ToUpper
                MsgBox("The programme cann't workout where it is running from." & vbNewLine & _
                       "Depending on your computer settings the programme may not be able to open and/or save files." & vbNewLine & _
                       "If the programme does not respond when you try to open or save a file move the programme file to your desktop and retry.", MsgBoxStyle.Information, "Untrusted site")
            Case "Untrusted".ToUpper
                MsgBox("The programme is running from an Untrusted zone." & vbNewLine & _
                       "Depending on your computer settings the programme may not be able to open and/or save files." & vbNewLine & _
                       "If the programme does not respond when you try to open or save a file move the programme file to your desktop and retry.", MsgBoxStyle.Information, "Untrusted site")

            Case Else

        End Select ' security cheack

        ' Setting SelectedIndex to 0 needs each box to already hold at least one item.
        cboFather.SelectedIndex = 0
        cboMother.SelectedIndex = 0
        ' These two fixed entries stay at the top of cboPatFile, and patient IDs are appended
        ' after them.
        cboPatFile.Items.Add("New affected patient")
        cboPatFile.Items.Add("New UNaffected patient")
        cboPatFile.SelectedIndex = 0
        cboChromo.SelectedIndex = 0
        cboChromoADD.SelectedIndex = 0
        ' Slots 1 to 23 get empty collections; slot 0 is left Nothing, which DeleteSNPs skips.
        cSNP(1) = New Collection 'A collection for object of cSNP
        'need to initialise each collection line
        '-----
        cSNP(2) = New Collection 'A collection for object of cSNP
        cSNP(3) = New Collection 'A collection for object of cSNP

        cSNP(4) = New Collection 'A collection for object of cSNP

        cSNP(5) = New Collection 'A collection for object of cSNP

        cSNP(6) = New Collection 'A collection for object of cSNP

        cSNP(7) = New Collection 'A collection for object of cSNP

        cSNP(8) = New Collection 'A collection for object of cSNP

        cSNP(9) = New Collection 'A collection for object of cSNP

        cSNP(10) = New Collection 'A collection for object of cSNP

        cSNP(11) = New Collection 'A collection for object of cSNP

        cSNP(12) = New Collection 'A collection for object of cSNP

        cSNP(13) = New Collection 'A collection for object of cSNP

        cSNP(14) = New Collection 'A collection for object of cSNP

        cSNP(15) = New Collection 'A collection for object of cSNP

        cSNP(16) = New Collection 'A collection for object of cSNP

        cSNP(17) = New Collection 'A collection for object of cSNP

        cSNP(18) = New Collection 'A collection for object of cSNP

        cSNP(19) = New Collection 'A collection for object of cSNP

        cSNP(20) = New Collection 'A collection for object of cSNP

        cSNP(21) = New Collection 'A collection for object of cSNP

        cSNP(22) = New Collection 'A collection for object of cSNP

        cSNP(23) = New Collection 'A collection for object of cSNP

    End Sub
#End Region

#Region " Add Disease. "
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' This only stores the family fields for later use. An empty family box leaves the
            ' earlier values in place.
            If Not txtFamily.Text = "" Then
                DiseaseID = txtFamilyDisease.Text.Trim
                DiseaseInfo = txtFamilyPhenotype.Text.Trim
                FamilyID = txtFamily.Text.Trim
                txtFamPatID.Text = FamilyID
            Else
                MsgBox("No family selected.", MsgBoxStyle.Exclamation, "Missing data")
            End If
        Catch ex As ConstraintException
            ' Exceptions other than ConstraintException are dropped without a message.
            MsgBox("Dulication of family ID.", MsgBoxStyle.Exclamation, "Dulication")
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Add patient data. "
    ' Add or update data for a patient
    Private Sub btnAddP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddP.Click
        Dim Affected, Updateing As Boolean
        Dim objKid As Person
        Dim Add As String = ""
        ' -1 means no ID taken yet. The Update and overwrite paths set it from the stored person;
        ' otherwise the ID is parsed from the combo text further down.
        Dim PatientID As Integer = -1

        If cboPatientID.Text = "" Or PatientID = 0 Then
            Exit Sub
        End If
        Try

            ' check if patient ID alredy in data base.
            If ColKids.Contains(cboPatientID.Text.Trim) Then
                ' The button caption is the mode flag: "Update." takes the stored person's ID. The
                ' caption goes back to "Add." after each save and each file load.
                If CType(sender, Button).Text = "Update." Then   'if btnaddp is set to 'update'
                    'No need to check patient exists this is done in the change of patient ID function
                    objKid = CType(ColKids.Item(cboPatientID.Text.Trim), Person)
                    PatientID = objKid.ID
                Else
                    If MsgBox("This patient id is already in use do you want to update/overwrite this patient?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    Else
                        objKid = CType(ColKids.Item(cboPatientID.Text.Trim), Person) ' may have to call the delete list method here.
                        PatientID = objKid.ID
                    End If
                End If

                ' remove ID from all combo boxes.
                For I As Integer = 0 To cboPatientID.Items.Count - 1
                    If CType(cboPatientID.Items.Item(I), Integer) = PatientID Then
                        cboPatientID.Items.Remove(PatientID.ToString)
                        Exit For
                    End If
                Next

                For I As Integer = 0 To cboFather.Items.Count - 1
                    If CType(cboFather.Items.Item(I), Integer) = PatientID Then
                        cboFather.Items.Remove(PatientID.ToString)
                        Exit For
                    End If
                Next

                For I As Integer = 0 To cboMother.Items.Count - 1
                    If CType(cboMother.Items.Item(I), Integer) = PatientID Then
                        cboMother.Items.Remove(PatientID.ToString)
                        Exit For
                    End If
                Next

                For I As Integer = 0 To cboPatFile.Items.Count - 1
                    If cboPatFile.Items.Item(I).ToString = PatientID.ToString Then
                        cboPatFile.Items.Remove(PatientID.ToString)
                        cboPatMicro.Items.Remove(PatientID.ToString)
                        Exit For
                    End If
                Next
                Updateing = True

            Else
                objKid = New Person
            End If
        Catch ex As Exception
            MsgBox("An error occured you may have to re-enter this person.", MsgBoxStyle.Information, "Data error.")
            Exit Sub
        End Try

        'Code for set or update patient details
        Try
            ' Set up variables
            objKid.P = 0.0F
            objKid.Alive = True
            objKid.Carrier = False

            '------------------------- Patient ID -------------------------'
            ' Set up ID
            If cboPatientID.Text = "" And PatientID < 1 Then Throw New Exception("No Patient ID.")
            If PatientID > 0 Then    ' if patient ID is less than 1 it is not set to the default value of ' sub inizialising variable.
                Add = PatientID.ToString
                objKid.ID = PatientID
            Else
                Add = cboPatientID.Text
                ' Non-numeric text makes CInt throw. The catch below shows the message and nothing
                ' is added.
                objKid.ID = CInt(cboPatientID.Text.Trim)
                PatientID = CInt(cboPatientID.Text.Trim)
            End If

            '--------------------------- Parents ID ---------------------------'
            ' Set up Parents ID, '0' is used for unknown
            If cboFather.Text = "0" And cboMother.Text = "0" Then
                objKid.Father = 0
                objKid.Mother = 0
            Else
                If cboFather.Text = "0" Or cboMother.Text = "0" Then
                    Throw New Exception("Parent ID missing. Both parents must be either in the database or set to 0." & vbNewLine & _
                                        "i.e. mum = 0, dad = 0 OK," & vbNewLine & _
                                        "     mum = 10, dad = 120 OK," & vbNewLine & _
                                        "     mum = 0, dad = 10 not OK.")
                Else
                    objKid.Father = CInt(cboFather.Text)
                    objKid.Mother = CInt(cboMother.Text)
                    ' set parners 
                    CType(ColKids.Item(objKid.Father.ToString), Person).AddPartner = objKid.Mother
                    CType(ColKids.Item(objKid.Mother.ToString), Person).AddPartner = objKid.Father
                End If
            End If

            '--------------------------- Patient gender setting ---------------------------'
            ' Set gender
            If rboFemale.Checked = False And rboMale.Checked = False Then Throw New Exception("No Patient Gender.")
            If rboMale.Checked = True Then objKid.Gender = Person.PersonGender.Male Else objKid.Gender = Person.PersonGender.Female

            '--------------------------- Patient First name ---------------------------'
            ' set up first name
            If txtFirstName.Text = "" Then Throw New Exception("No FirstName.")
            objKid.FirstName = txtFirstName.Text

            '--------------------------- Patient Last name ---------------------------'
            ' Set last name
            If txtLastName.Text = "" Then Throw New Exception("No LastName.")
            objKid.LastName = txtLastName.Text

            '--------------------------- Patient affected status ---------------------------'
            ' Set if patient has disease status, if patient is only a member of the control cohort, 
            '         (healthy people that the disease patients might have children with).
            If chkAffected.Checked Then
                Affected = True
                objKid.Affected = True
            Else
                Affected = False
                objKid.Affected = False
            End If

            '--------------------------- Patient date added or new or changed ------------------------'
            ' A person that already exists is updated instead of added again
            If Not Updateing Then ColKids.Add(objKid, objKid.ID.ToString, Nothing, Nothing)


            ' add to combo boxes
            If rboMale.Checked = True Then
                cboFather.Items.Add(Add)
            Else
                cboMother.Items.Add(Add)
            End If
            ' Add to new combos
            cboPatFile.Items.Add(PatientID.ToString)
            cboPatMicro.Items.Add(PatientID.ToString)
            cboPatientID.Items.Add(PatientID.ToString)
            cboPatientID.SelectedIndex = 0
        Catch ex As Exception
            MsgBox("Problem adding this person to data base, Please try again." & _
                    vbNewLine & ex.Message, MsgBoxStyle.Information, "Error.")
            Exit Sub
        End Try

        ' Genotypes are reloaded only when a file was flagged as changed. Old genotypes for this
        ' ID are deleted first, so a reload replaces them rather than adding a second copy.
        If objKid.UpdatedFile1 = True Or objKid.UpdatedFile2 = True Then
            ' delete SNP if first file Then
            DeleteSNPs(PatientID, objKid.Affected)


            ' Add genotype to cSNP
            If Not objKid.File1 = "" Then AddSNPFile(objKid, Updateing, 1)
            If Not objKid.File2 = "" Then AddSNPFile(objKid, Updateing, 2)

            ' Called once, after both files have been loaded.
            CheckAdded(objKid.ID, objKid.Affected)

            txtFirstName.Clear()
            txtLastName.Clear()
            rboMale.Checked = False
            rboFemale.Checked = False
            btnAddP.Text = "Add."
            lblFileName1.Tag = ""
            lblFileName1.Text = ""
        Else
            ' No SNP date has been loaded
            txtFirstName.Clear()
            txtLastName.Clear()
            rboMale.Checked = False
            rboFemale.Checked = False
            btnAddP.Text = "Add."
            lblFileName1.Tag = ""
            lblFileName1.Text = ""
        End If

    End Sub

    Private Sub DeleteSNPs(ByVal PatientID As Integer, ByVal Affected As Boolean)
        Dim objSNP As SNP
        ' delete SNP if first file Then

        For I = 0 To 23
            ' Slots never given a collection are Nothing and skipped; Load fills only slots 1 to
            ' 23.
            If Not cSNP(I) Is Nothing Then
                ' This is running more than need.
                For Each objSNP In cSNP(I)
                    objSNP.DeleteGenotype(PatientID, Affected)
                Next
            End If
        Next
    End Sub


    Private Sub AddSNPFile(ByVal Kid As Person, ByVal Updateing As Boolean, ByVal FileNumber As Byte)
        '   I think we need to concatenate all the genoypes togeather before we check it.

        ' Load the file when it is needed
        If FileNumber = 1 Then
            GetFieldNumbers(Kid.File1, Kid)
        Else
            GetFieldNumbers(Kid.File2, Kid)
        End If

        ' Counts every load attempt, including ones that failed.
        FileNos = FileNos + 1

        lblFileName1.Tag = ""
        lblFileName1.Text = ""
        lblFileName2.Tag = ""
        lblFileName2.Text = ""
        txtFirstName.Clear()
        txtLastName.Clear()
        rboMale.Checked = False
        rboFemale.Checked = False
        blnFirstPatient = False
        btnAddP.Text = "Add."
        btnClear1.Enabled = False
        btnClear2.Enabled = False
    End Sub

#End Region

#Region " Get text file field numbers. "
    Private Function GetFieldNumbers(ByVal strFile As String, ByVal kid As Person) As Integer
        ' This will return the differnt column numbers and send them to the SNPFillerWorker sub.
        If strFile.Substring(strFile.Length - 3).ToLower = "xls" Then
            ' GetXLSFieldNumbers
            Return GetXLSFieldNumbers(strFile, kid)
        ElseIf strFile.Substring(strFile.Length - 3).ToLower = "txt" Then
            ' GetTXTFieldNumbers
            Return GetTXTFieldNumbers(strFile, kid)
        Else
            ' Show Error message & return -1
            MessageBox.Show("AutoSNPa only reads tab delimited text files with either a 'xls' or 'txt' file extension", "Wrong file extension", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return -1
        End If

    End Function

    Private Function GetTXTFieldNumbers(ByVal strFile As String, ByVal kid As Person) As Integer
        ' Get field numbers
        Dim strDT As String = ""
        Dim f As System.IO.StreamReader
        f = File.OpenText(strFile)
        Dim index_Avg As Integer

        dbFileError = False
        Try

            ' Lines starting with "#" before the header are skipped, and the first other line is
            ' taken as the header row.
            Do While Chr(f.Peek()) = "#" AndAlso (f.Peek() <> 0)
                'Removes not needed lines at the top of the file
                f.ReadLine()
            Loop
            If f.Peek() = 0 Then Return (-1)
            ' Only the header row is read here. The column numbers and the path are then handed to
            ' SNPFillerWorker.
            strDT = f.ReadLine()
            f.Close()

            Dim strarray() As String
            strarray = strDT.Split(vbTab) : Dim i As Integer

            Dim index_probesetid As Integer = -1
            Dim index_rsid As Integer = -1
            Dim index_chr As Integer = -1
            Dim index_chr_pos As Integer = -1
            Dim index_call As Integer = -1
            ' Headers are compared trimmed and upper-cased, so " chr " matches "Chr". If a name
            ' occurs twice, the later column wins.
            For i = 0 To strarray.GetUpperBound(0)
                If strarray(i).Trim.ToUpper = "Probe Set ID".ToUpper Then
                    index_probesetid = i
                ElseIf strarray(i).Trim.ToUpper = "dbSNP RS ID".ToUpper Then
                    index_rsid = i
                ElseIf strarray(i).Trim.ToUpper = "Chromosome".ToUpper _
                    OrElse strarray(i).Trim.ToUpper = "Chr".ToUpper Then
                    index_chr = i
                ElseIf strarray(i).Trim.ToUpper = "Chromosomal Position".ToUpper Then
                    index_chr_pos = i
                ElseIf strarray(i).Trim.ToUpper = "Call Codes".ToUpper Then
                    index_call = i
                End If

            Next

            Dim err As String = ""
            ' Each missing column is listed on its own line, and the label "SNP ID" stands for the
            ' "Probe Set ID" header. Any missing column stops the load, sets dbFileError and
            ' returns -1.
            If index_probesetid = -1 Then
                If err = "" Then err = "SNP ID" Else err &= vbNewLine & "SNP ID"
            End If
            If index_rsid = -1 Then
                If err = "" Then err = "dbSNP RS ID" Else err &= vbNewLine & "dbSNP RS ID"
            End If
            If index_chr = -1 Then
                If err = "" Then err = "Chromosome" Else err &= vbNewLine & "Chromosome"
            Else
                ' gChromo and gGenotype are form-wide and change only when the column is found.
                gChromo = index_chr
            End If
            If index_chr_pos = -1 Then
                If err = "" Then err = "Physical Position" Else err &= vbNewLine & "Physical Position"
            End If
            If index_call = -1 Then
                If err = "" Then err = "Genotype" Else err &= vbNewLine & "Genotype"
            Else
                gGenotype = index_call
            End If
            If Not err = "" Then
                err = "These columns are not in the expected position, use the" & vbNewLine & _
                        vbNewLine & "'File > Check column order...'" & vbNewLine & vbNewLine & _
                        "function to reorder the columns in a new file." & vbNewLine & err
                MsgBox(err, MsgBoxStyle.Exclamation, "File error")
                dbFileError = True
                Return (-1)
            End If
            ' Send to main sup which differentiats between text and Excel
            Return SNPFillerWorker(kid, index_Avg, gGenotype, index_probesetid, index_rsid, index_chr, index_chr_pos, strFile)

        Catch ex As Exception
            ' The error box appears only if the header line was never read. Either way 1 is
            ' returned, distinct from the -1 for missing columns or a wrong extension.
            If strDT = "" Then MsgBox("Could not get data from file!" & vbNewLine & ex.Message, MsgBoxStyle.Information, "Error.")
            Return 1
        Finally
            f.Close()
        End Try
    End Function

    Private Function GetXLSFieldNumbers(ByVal strFile As String, ByVal kid As Person) As Integer
        ' Get field numbers
        Dim strDT As String = ""
        Dim f As System.IO.StreamReader
        f = File.OpenText(strFile)
        Dim cnt As Integer

        dbFileError = False
        Try
            'Removed code to strip out apostrophes as this seems to interfere with the SNP ID's
            strDT = f.ReadLine() & vbNewLine & f.ReadLine() & vbNewLine & f.ReadLine()
            f.Close()

            ' The three lines were joined with CR+LF and are split on LF only, so lines one and
            ' two keep a trailing CR. The Trim in each header test strips it, so the last header
            ' cell still matches. A file with fewer than three lines still gives three entries,
            ' the absent ones empty.
            strDataArray = strDT.Split(vbLf)

            Dim strarray() As String
            strarray = strDataArray(0).Split(vbTab)

            Dim index_probesetid As Integer = -1
            ' In this function 0, not -1, marks a column as not found. These four columns
            ' therefore count as missing if they are the first column; only index_probesetid uses
            ' -1.
            Dim index_rsid As Integer
            Dim index_chr As Integer
            Dim index_chr_pos As Integer
            Dim index_call As Integer
            Dim index_Avg As Integer

            ' line 1
            For cnt = 0 To strarray.GetUpperBound(0)
                If strarray(cnt).Trim.ToUpper = "marshfield avg".ToUpper Then
                    index_Avg = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "SNP ID".ToUpper Then
                    index_probesetid = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "dbSNP RS ID".ToUpper _
                OrElse strarray(cnt).Trim.ToUpper = "Name".ToUpper Then
                    index_rsid = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "Chromosome".ToUpper _
                    OrElse strarray(cnt).Trim.ToUpper = "Chr".ToUpper Then
                    index_chr = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "Physical Position".ToUpper _
                OrElse strarray(cnt).Trim.ToUpper = "Chromosomal Location".ToUpper _
                OrElse strarray(cnt).Trim.ToUpper = "Position".ToUpper Then
                    index_chr_pos = cnt
                ElseIf (strarray(cnt).Trim.ToUpper.IndexOf("CALL") <> -1) _
                    And (strarray(cnt).Trim.ToUpper.IndexOf("ZONE") = -1) Then
                    index_call = cnt
                End If
            Next
            ' When the name and value are permutated in the first two columns the last column holds the SNP value,
            ' the same is checked for the following rows as the column names may be reversed there as well.
            If strarray(index_rsid).Trim.ToUpper = "Name".ToUpper Then
                index_call = strarray.GetUpperBound(0)
                index_probesetid = 0
            End If
            ' line 2
            strarray = strDataArray(1).Split(vbTab)

            For cnt = 0 To strarray.GetUpperBound(0)
                If strarray(cnt).Trim.ToUpper = "marshfield avg".ToUpper Then
                    index_Avg = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "SNP ID".ToUpper Then
                    index_probesetid = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "dbSNP RS ID".ToUpper _
                OrElse strarray(cnt).Trim.ToUpper = "Name".ToUpper Then
                    index_rsid = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "Chromosome".ToUpper _
                    OrElse strarray(cnt).Trim.ToUpper = "Chr".ToUpper Then
                    index_chr = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "Physical Position".ToUpper _
                OrElse strarray(cnt).Trim.ToUpper = "Chromosomal Location".ToUpper _
                OrElse strarray(cnt).Trim.ToUpper = "Position".ToUpper Then
                    index_chr_pos = cnt
                ElseIf (strarray(cnt).Trim.ToUpper.IndexOf("CALL") <> -1) _
                    And (strarray(cnt).Trim.ToUpper.IndexOf("ZONE") = -1) Then
                    index_call = cnt
                End If
            Next
            If strarray(index_rsid).Trim.ToUpper = "Name".ToUpper Then
                index_call = strarray.GetUpperBound(0)
                index_probesetid = 0
            End If

            ' line 3
            strarray = strDataArray(2).Split(vbTab)

            For cnt = 0 To strarray.GetUpperBound(0)
                If strarray(cnt).Trim.ToUpper = "marshfield avg".ToUpper Then
                    index_Avg = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "SNP ID".ToUpper Then
                    index_probesetid = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "dbSNP RS ID".ToUpper _
                OrElse strarray(cnt).Trim.ToUpper = "Name".ToUpper Then
                    index_rsid = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "Chromosome".ToUpper _
                    OrElse strarray(cnt).Trim.ToUpper = "Chr".ToUpper Then
                    index_chr = cnt
                ElseIf strarray(cnt).Trim.ToUpper = "Physical Position".ToUpper _
                OrElse strarray(cnt).Trim.ToUpper = "Chromosomal Location".ToUpper _
                 OrElse strarray(cnt).Trim.ToUpper = "Position".ToUpper Then
                    index_chr_pos = cnt
                ElseIf (strarray(cnt).Trim.ToUpper.IndexOf("CALL") <> -1) _
                    And (strarray(cnt).Trim.ToUpper.IndexOf("ZONE") = -1) Then
                    index_call = cnt
                End If
            Next
            If strarray(index_rsid).Trim.ToUpper = "Name".ToUpper Then
                index_call = strarray.GetUpperBound(0)
                index_probesetid = 0
            End If

            Dim err As String = ""
            If index_probesetid = -1 Then
                If err = "" Then err = "SNP ID" Else err &= vbNewLine & "SNP ID"
            End If
            If index_rsid = 0 Then
                If err = "" Then err = "dbSNP RS ID" Else err &= vbNewLine & "dbSNP RS ID"
            End If
            If index_chr = 0 Then
                If err = "" Then err = "Chromosome" Else err &= vbNewLine & "Chromosome"
            Else
                gChromo = index_chr
            End If
            If index_chr_pos = 0 Then
                If err = "" Then err = "Physical Position" Else err &= vbNewLine & "Physical Position"
            End If
            If index_call = 0 Then
                If err = "" Then err = "Genotype" Else err &= vbNewLine & "Genotype"
            Else
                gGenotype = index_call
            End If
            If Not err = "" Then
                err = "These columns are not in the expected position, use the" & vbNewLine & _
                        vbNewLine & "'File > Check column order...'" & vbNewLine & vbNewLine & _
                        "function to reorder the columns in a new file." & vbNewLine & err
                MsgBox(err, MsgBoxStyle.Exclamation, "File error")
                dbFileError = True
                Return (-1)
            End If
            ' Send to main sup which differentiats between text and Excel
            Return SNPFillerWorker(kid, index_Avg, gGenotype, index_probesetid, index_rsid, index_chr, index_chr_pos, strFile)

        Catch ex As Exception
            If strDT = "" Then MsgBox("Could not get data from file!" & vbNewLine & ex.Message, MsgBoxStyle.Information, "Error.")
            Return 1
        End Try
    End Function
#End Region

End Class
