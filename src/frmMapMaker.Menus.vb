Imports System.IO
Imports System.Xml
Imports MapMaker.Person
Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form

#Region " Menu Items.: Open "
    Private Sub miOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOpen.Click
        Dim sTxt, sFileAddress As String
        Dim word() As String
        Dim ID, x As Integer
        Dim sWord() As String
        Dim patientData() As String
        Dim Microsatellite As String = ""
        Dim blnPic As Boolean
        Dim blnAffection() As Boolean
        Dim r As StreamReader = Nothing
        ' The dialog helper gives "Cancel" or an empty string when nothing is chosen, and either
        ' ends the handler before anything is cleared.
        sFileAddress = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Open Data Base", "Genotype Data. (*.SNP)|*.SNP")
        If (sFileAddress = "Cancel" Or sFileAddress = "") Then Exit Sub
        '--[clear_all]---------------
        cboFather.Items.Clear()
        ' Each parent list starts with "0", the ID that AddPatient treats as no parent.
        cboFather.Items.Add("0")
        cboMother.Items.Clear()
        cboMother.Items.Add("0")
        cboMicro.Items.Clear()
        cboMicroADD.Items.Clear()
        lblFileName1.Tag = ""
        lblFileName1.Text = ""
        lblFileName2.Tag = ""
        lblFileName2.Text = ""

        cboPatFile.Items.Clear()
        ' The first two entries of cboPatFile are fixed choices, and patient IDs are appended
        ' after them by AddPatient.
        cboPatFile.Items.Add("New affected patient")
        cboPatFile.Items.Add("New UNaffected patient")
        cboPatFile.SelectedIndex = 0
        '----------

        Try
            ' An IOException here, such as a locked file, is reported by the outer IOException
            ' handler; r then stays Nothing, and the Finally's inner Try absorbs the failed Close.
            r = New StreamReader(sFileAddress)
            Dim mMicro As Microsatellite
            Dim mSNP As SNP
            ' Resets all collections, sets xmlFile False and disables miReCreate, so any early
            ' Exit Sub below leaves a partly loaded project with xmlFile still False.
            miClear.PerformClick()
            ' Save writes back to this file from here on, even where a short file ends the load early.
            strDataBase = sFileAddress
            Try 'first get FamilyID and patient data....

                ' The first three lines are the family ID, disease ID and disease description, in
                ' that order, and each is shown in its text box.
                FamilyID = r.ReadLine
                DiseaseID = r.ReadLine
                DiseaseInfo = r.ReadLine
                txtFamily.Text = FamilyID
                txtFamilyDisease.Text = DiseaseID
                txtFamilyPhenotype.Text = DiseaseInfo

                cboPicDraw.Items.Clear()
                cboPicDraw.Enabled = False
                ' sRegions restarts with one empty slot; the first region fills it, and each later
                ' region grows the array by one.
                ReDim sRegions(0)
                sTxt = r.ReadLine
                ' A line starting with "|" names a region. "@" lines hold patients, the "~" line
                ' holds the genotype column IDs, and "#" and "£" lines hold SNP and microsatellite
                ' markers.
                While sTxt.Substring(0, 1) = "|"
                    If sRegions(sRegions.GetUpperBound(0)) = "" Then
                        sRegions(sRegions.GetUpperBound(0)) = sTxt.Substring(1)
                    Else
                        ReDim Preserve sRegions(sRegions.Length)
                        sRegions(sRegions.GetUpperBound(0)) = sTxt.Substring(1)
                    End If

                    blnPic = True
                    cboPicDraw.Items.Add(sTxt.Substring(1))
                    sTxt = r.ReadLine
                    ' ReadLine gives Nothing at end of file, and Nothing compares equal to "" in
                    ' Visual Basic, so end of file also exits here; the Finally still closes the
                    ' reader.
                    If sTxt = "" Then Exit Sub
                End While
                If blnPic = True Then
                    cboPicDraw.Enabled = True
                    cboPicDraw.SelectedIndex = 0
                End If

                While sTxt.Substring(0, 1) = "@"
                    patientData = sTxt.Substring(1).Split(vbTab)
                    ' Patient lines with fewer than eight tab-separated fields are skipped without
                    ' a message.
                    If patientData.Length >= 8 Then AddPatient(patientData)
                    sTxt = r.ReadLine
                    If sTxt = "" Then Exit Sub
                End While

            Catch ex As Exception
                ' Any exception in the header, region or patient sections ends loading silently
                ' and keeps what was read so far. A non-numeric patient ID is one example, because
                ' AddPatient converts it outside its own Try.
                Exit Sub
            End Try

            If Not sTxt.Substring(0, 1) = "~" Then
                Exit Sub
            Else
                ' The column IDs are patient IDs, and position x in this list pairs with position
                ' x of every marker's genotype values.
                word = sTxt.Substring(1).Split(vbTab)
                ' A bare "~" is a project without patient files: no genotype columns.
                If sTxt = "~" Then ReDim word(-1)
                ReDim blnAffection(word.GetUpperBound(0))
                For x = 0 To word.GetUpperBound(0)
                    ' Each column ID must already be a key in ColKids, or the lookup throws to the
                    ' outer Catch. Example: "~3<tab>5" gives columns 3 and 5, and blnAffection
                    ' holds those two patients' Affected flags.
                    blnAffection(x) = ColKids.Item(word(x)).Affected
                Next
            End If
            sTxt = r.ReadLine
            If sTxt = "" Then Exit Sub

            While sTxt.StartsWith("#") OrElse sTxt.StartsWith("£")

                If sTxt.StartsWith("#") Then
                    sWord = sTxt.Substring(1).Split(vbTab)
                    ' Fields 0 to 4 are the marker's own data, with the chromosome number in field
                    ' 2; the remaining fields are genotypes. Example: 7 fields give an upper bound
                    ' of 6, so patientData is sized 0 to 1 and two values are copied from index 5.
                    ReDim patientData(sWord.GetUpperBound(0) - 5)
                    Array.Copy(sWord, 5, patientData, 0, sWord.GetUpperBound(0) - 4)
                    mSNP = New SNP(sWord(0), sWord(1), word, patientData, sWord(2), sWord(3), sWord(4), blnAffection)
                    ' The chromosome number indexes cSNP, whose collections 1 to 23 are created by
                    ' miClear.
                    ID = CInt(sWord(2))

                    ' Place records the marker's 0-based reading order within its chromosome.
                    mSNP.Place = cSNP(ID).Count
                    ' The marker name is the key. A repeat name on the same chromosome throws and
                    ' reaches the outer Catch, which stops reading the rest of the file and says so.
                    cSNP(ID).Add(mSNP, sWord(0))
                    mSNP = Nothing
                    sTxt = r.ReadLine
                ElseIf sTxt.StartsWith("£") Then
                    sWord = sTxt.Substring(1).Split(vbTab)
                    ReDim patientData(sWord.GetUpperBound(0) - 5)
                    Array.Copy(sWord, 5, patientData, 0, sWord.GetUpperBound(0) - 4)
                    ' Microsatellite names are upper-cased in the object and in the collection
                    ' key, so names that differ only in case collide.
                    mMicro = New Microsatellite(sWord(0).ToUpper, word, patientData, sWord(2), sWord(3), sWord(4), blnAffection)
                    ID = CInt(sWord(2))
                    mMicro.Place = cSNP(ID).Count
                    cSNP(ID).Add(mMicro, sWord(0).ToUpper)
                    mMicro = Nothing
                    ' Builds a string of ":chromosome|NAME" entries, for example ":5|M1:11|M2".
                    Microsatellite &= ":" & sWord(2) & "|" & sWord(0).ToUpper
                    sTxt = r.ReadLine
                End If

                ' A line that is empty or starts with neither "#" nor "£" also ends the marker
                ' section.
                If sTxt = "" Then Exit While
            End While

            If Microsatellite <> "" Then
                Try
                    ' Substring(1) drops the leading ":" so Split gives no empty first entry, and
                    ' each entry reads like "5|M1".
                    Microsatellites = Microsatellite.Substring(1).Split(":")
                    For x = 0 To Microsatellites.GetUpperBound(0)

                        ' IndexOf = 0 means the entry starts with the selected chromosome and a
                        ' bar. With SelectedIndex 0 the test is "1|", which does not match "11|M2"
                        ' because it is found there at index 1. So only microsatellites on the
                        ' chromosome shown in cboChromo fill cboMicro and cboMicroADD.
                        If Microsatellites(x).IndexOf((cboChromo.SelectedIndex + 1) & "|") = 0 Then
                            cboMicro.Items.Add(Microsatellites(x).Substring(Microsatellites(x).IndexOf("|") + 1))
                            cboMicroADD.Items.Add(Microsatellites(x).Substring(Microsatellites(x).IndexOf("|") + 1))
                        End If

                    Next
                    If cboMicro.Items.Count > 0 Then
                        cboMicro.SelectedIndex = 0
                        cboMicroADD.SelectedIndex = 0
                        btnMicroUpdate.Enabled = True
                        btnDelete.Enabled = True
                        ' Adding a genotype also needs at least one patient in cboPatientID.
                        If (cboPatientID.Items.Count) > 0 Then
                            btnAddgenotype.Enabled = True
                        Else
                            btnAddgenotype.Enabled = False
                        End If
                    Else
                        btnMicroUpdate.Enabled = False
                        btnDelete.Enabled = False
                        btnAddgenotype.Enabled = False
                    End If
                Catch ex As Exception
                End Try
            End If

            Try
                ' Setting index 0 on an empty combo box throws, and the shared Try means an empty
                ' cboPatientID also skips the other two selections.
                cboPatientID.SelectedIndex = 0
                cboPatMicro.SelectedIndex = 0
                cboPatFile.SelectedIndex = 0
            Catch ex As Exception

            End Try

            ' Reached only when the marker section ends without an error, and it lets export and
            ' chromosome viewing run.
            xmlFile = True
            Me.miReCreate.Enabled = True
        Catch ex As IO.IOException
            MsgBox("Could not open file, it may be open in another programme", MsgBoxStyle.Information, "File error")
            Exit Sub
        Catch ex As Exception
            ' Markers and patients read before the failure stay in their collections, while
            ' xmlFile stays False.
            MsgBox("Could not read the whole file, the project may be incomplete." & vbCrLf & ex.Message, MsgBoxStyle.Information, "File error")
            Exit Sub
        Finally
            Try
                ' r is Nothing when the constructor failed, and the resulting Close exception is
                ' swallowed.
                r.Close()
            Catch ex As Exception
            End Try
        End Try
        ' Reached only after a successful load, since every Catch exits. Each parent combo always
        ' holds "0", so index 0 is valid.
        Me.miReCreate.Enabled = True
        Me.cboMother.SelectedIndex = 0
        Me.cboFather.SelectedIndex = 0
        If cboPatientID.Items.Count > 0 Then Me.cboPatientID.SelectedIndex = 0
    End Sub

#End Region

    ''' <summary>
    ''' Builds a Person from one split "@" line and links it to its parents as partners. It then
    ''' registers the ID in ColKids and in the patient, parent and file combo boxes.
    ''' </summary>
    Private Sub AddPatient(ByVal Data() As String)

        Dim p, sFather, sMother, sFirstName, sLastName, sGender, sFile1, sFile2, sAffection, sID As String
        Dim ID As Integer
        Dim Affection As Boolean
        Dim mPerson As Person


        ' Field order is ID, father, mother, gender, first name, surname, affection and first
        ' file, with an optional second file.
        p = Data(0)
        sFather = Data(1)
        sMother = Data(2)
        sGender = Data(3)
        sFirstName = Data(4)
        sLastName = Data(5)
        sAffection = Data(6)
        sFile1 = Data(7)
        sFile2 = ""
        If Data.Length > 8 Then sFile2 = Data(8)

        sID = p
        ' This conversion is outside the Try, so a non-numeric ID throws back to miOpen_Click and
        ' stops the load instead of showing the per-patient message.
        ID = CInt(p)
        Try
            mPerson = New Person

            mPerson.P = 0
            mPerson.Alive = True
            mPerson.Carrier = False

            sID = p
            mPerson.ID = CInt(p)

            ' Only Father is tested, so a patient with father 0 gets no partner links whatever its
            ' mother field holds.
            mPerson.Father = CInt(sFather)
            mPerson.Mother = CInt(sMother)

            If mPerson.Father <> 0 Then

                ' Both parents must appear on earlier "@" lines. Otherwise the lookup throws and
                ' the Catch drops this patient entirely, with a message.
                ColKids.Item(mPerson.Father.ToString).AddPartner = mPerson.Mother
                ColKids.Item(mPerson.Mother.ToString).AddPartner = mPerson.Father

            End If
            ' Any gender text other than exactly "Male" makes the patient female and lists it as a
            ' possible mother.
            If sGender = "Male" Then
                mPerson.Gender = Person.PersonGender.Male
                Me.cboFather.Items.Add(sID)
            Else
                mPerson.Gender = Person.PersonGender.Female
                Me.cboMother.Items.Add(sID)
            End If
            mPerson.FirstName = sFirstName
            mPerson.LastName = sLastName
            ' Only the exact text "True" marks the patient affected.
            If sAffection = "True" Then
                Affection = True
                mPerson.Affected = True
            Else
                Affection = False
                mPerson.Affected = False
            End If
            mPerson.File1 = sFile1
            mPerson.File2 = sFile2
            ' ColKids is keyed by the ID as text, so a repeated ID throws here and the Catch
            ' reports it.
            ColKids.Add(mPerson, mPerson.ID.ToString)


            ' The ID reaches the patient, microsatellite and file combos only after the collection
            ' has accepted it.
            Me.cboPatientID.Items.Add(ID.ToString)
            cboPatMicro.Items.Add(ID.ToString)
            cboPatFile.Items.Add(ID.ToString)
            ' Clears the manual entry controls so the form is blank after each loaded patient.
            Me.txtFirstName.Clear()
            Me.txtLastName.Clear()
            Me.rboMale.Checked = False
            Me.rboFemale.Checked = False
            Me.btnAddP.Text = "Add."
            lblFileName1.Tag = ""
            lblFileName1.Text = ""
        Catch ex As Exception
            MsgBox("Patient " & sID & " was not added: its parents must come before it in the file and its ID must be new.", MsgBoxStyle.Information, "File error")
        End Try
    End Sub

#Region " Menu Items.: Clear "
    ''' <summary>
    ''' Resets the project to empty: new marker collections for chromosomes 1 to 23, an empty
    ''' patient collection, parent combos holding only "0", and "Not set" header boxes. xmlFile
    ''' becomes False, so export and chromosome actions do nothing until a file is loaded again.
    ''' </summary>
    Private Sub miClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miClear.Click
        '--Set Counters to 0
        FileNos = 0
        blnFirstPatient = True
        '[clear all SNP chromosomes]
        cSNP(1) = New Collection
        cSNP(2) = New Collection
        cSNP(3) = New Collection
        cSNP(4) = New Collection
        cSNP(5) = New Collection
        cSNP(6) = New Collection
        cSNP(7) = New Collection
        cSNP(8) = New Collection
        cSNP(9) = New Collection
        cSNP(10) = New Collection
        cSNP(11) = New Collection
        cSNP(12) = New Collection
        cSNP(13) = New Collection
        cSNP(14) = New Collection
        cSNP(15) = New Collection
        cSNP(16) = New Collection
        cSNP(17) = New Collection
        cSNP(18) = New Collection
        cSNP(19) = New Collection
        cSNP(20) = New Collection
        cSNP(21) = New Collection
        cSNP(22) = New Collection
        cSNP(23) = New Collection

        SNPArray = EmptySNP
        '--[empty patient list]
        ColKids = New Collection
        '[empty patient combo box]
        cboPatientID.Items.Clear()
        cboPatientID.Text = ""
        '[Reset combo boxes]
        cboFather.Items.Clear()
        cboFather.Items.Add("0")
        cboFather.SelectedIndex = 0
        cboMother.Items.Clear()
        cboMother.Items.Add("0")
        cboMother.SelectedIndex = 0
        '[clear all Xls import text on generation data tab]
        lblFileName1.Tag = ""
        lblFileName1.Text = ""
        '[clear Phenotype info/disease ID]
        txtFamilyPhenotype.Text = "Not set"
        txtFamilyDisease.Text = "Not set"
        '[Set back to none XML file...]
        xmlFile = False
        miReCreate.Enabled = False
        '[clear chromosome diagram's array]
        ReDim sRegions(0)
        cboPatFile.Items.Clear()
        cboPatFile.Items.Add("New affected patient")
        cboPatFile.Items.Add("New UNaffected patient")
        cboPatFile.SelectedIndex = 0

        cboPatMicro.Items.Clear()
        ReDim Microsatellites(-1)
        ' Called after Microsatellites has been emptied, so it sees the cleared marker list.
        UpdateMarkers()

    End Sub


#End Region


#Region " Menu Item.: Generation Columns file clean"

    ''' <summary>
    ''' Lets the user pick a tab-delimited file and passes its path to the frmColumns dialog, which
    ''' is disposed once closed.
    ''' </summary>
    Private Sub miColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miColumn.Click
        Dim sFile As String
        sFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Select a file to format.", "Tab delimited text file (*.xls,*.txt)|*.xls;*.txt")
        If (sFile = "Cancel" Or sFile = "") Then Exit Sub
        Dim frmC As New frmColumns(sFile)
        frmC.ShowDialog()
        frmC.Dispose()
    End Sub

#End Region

#Region " RE-Create Generation file. "

    ''' <summary>
    ''' Appends one chromosome's marker rows to "&lt;ID&gt;.xls" in sDir for each patient with a
    ''' first data file. X is the chromosome number as text, such as "7". It returns the directory
    ''' so the caller can pass it to the next call.
    ''' </summary>
    Private Function ReverseXLS(ByVal X As String, ByVal sDir As String) As String
        Dim sTxt As String
        Dim r As StreamWriter
        Dim ID, counter As Integer
        Dim sOut() As SNP
        Dim CList() As String
        Dim Y As Person
        ' The first pass counts patients with File1 set so CList can be sized, and the second pass
        ' fills it; with none, CList is empty and nothing is written.
        For Each Y In ColKids
            If Y.File1 <> "" Then counter += 1
        Next

        ReDim CList(counter - 1)

        counter = 0
        For Each Y In ColKids
            If Y.File1 <> "" Then
                CList(counter) = Y.ID.ToString
                counter += 1
            End If
        Next

        Try

            ' The folder is asked for only when the caller passes an empty sDir.
            If sDir = "" Then sDir = FileAccessClass.FileString(FileAccessClass.FileJob.Directory, "Select directory", "")
            ' A returned "Cancel" is passed into later calls by miWholeGenome; it is non-empty, so
            ' no prompt appears and this line returns at once. An empty result instead prompts
            ' again for the next chromosome.
            If sDir = "" Or sDir = "Cancel" Then Return sDir
            sOut = SNPArray(CInt(X))

            For ID = 0 To CList.GetUpperBound(0)

                If Not System.IO.File.Exists(sDir & "\" & CList(ID) & ".xls") Then
                    ' A new file gets the header row first, and an existing one is opened in
                    ' append mode, so exporting twice to the same folder adds the rows again.
                    r = New StreamWriter(sDir & "\" & CList(ID) & ".xls", True)
                    r.WriteLine(vbTab & "dbSNP RS ID" & vbTab & "SNP ID" & vbTab & "Chromosome" & vbTab & "Physical Position" & vbTab & "marshfield avg" _
                                & vbTab & CList(ID) & "_CALL")
                Else
                    r = New StreamWriter(sDir & "\" & CList(ID) & ".xls", True)
                End If
                For counter = 0 To sOut.GetUpperBound(0)
                    Try
                        ' XLS gives this patient's row, or "-" when there is nothing to write; an
                        ' exception on one marker skips only that row.
                        sTxt = sOut(counter).XLS(CList(ID))
                        If sTxt <> "-" Then
                            r.WriteLine(sTxt)
                        End If
                    Catch ex As Exception
                    End Try
                Next
                r.Close()
            Next
        Catch ex As IO.IOException
            MsgBox("Could not save patient data.", MsgBoxStyle.Information, "Error")
        Catch
            ' For any other exception the writer is closed, and a failed Close on an unset writer
            ' is absorbed.
            Try
                r.Close()
            Catch
            End Try
        End Try
        Return sDir
    End Function

    Private Sub miWholeGenome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWholeGenome.Click
        Dim I As Integer
        ' Does nothing until a project has been fully loaded.
        If xmlFile = False Then Exit Sub
        SortArrays(-1)
        Dim sDir As String = ""
        ' Chromosomes 1 to 23 share the directory returned by each previous call, so the folder is
        ' asked for once.
        For I = 1 To 23
            sDir = ReverseXLS(I.ToString, sDir)
        Next
    End Sub

    Private Sub miSingleChromo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSingleChromo.Click
        Dim X As String
        Dim sDir As String = ""
        If xmlFile = False Then Exit Sub
        X = InputBox("Enter the chromosome (1 to 22 or X) you want SNP data for." & vbCrLf & _
        "If you want to include multiple chromosomes, repeat this step saving to the same folder.", "Create SNP subset data file")
        If X = "" Then Exit Sub
        ' The list is delimited by ";", and a value containing ";" is rejected first so it cannot
        ' span entries. Example: "7" matches ";7;", "x" is upper-cased to ";X;" and matches, and
        ' "24" is not found. "23" is accepted too and means the same as X.
        If X.Contains(";") OrElse ";1;2;3;4;5;6;7;8;9;10;11;12;13;14;15;16;17;18;19;20;21;22;23;X;".IndexOf(";" & X.ToUpper & ";") = -1 Then
            MsgBox("You must enter a number between 1 and 22 or X", MsgBoxStyle.Information, "Selection error")
            Exit Sub
        End If
        If X.ToLower = "x" Then X = "23"
        SortArrays(-1)
        sDir = ReverseXLS(X, sDir)
    End Sub

#End Region

#Region " Picture Draw... "
    ''' <summary>
    ''' Builds the chromosome window only once. It splits patients with at least one data file into
    ''' affected and control lists, runs SetStatus over every marker on chromosomes 1 to 23, then
    ''' opens frmChromosome. While blnfrmChromo is True, a later click only shows the existing
    ''' window.
    ''' </summary>
    Private Sub btnShowChromo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowChromo.Click
        Dim x, x1, total As Integer
        Dim AffectedNames(), ControlNames() As String
        Dim AffectedID(), ControlID() As Integer
        Dim Affected(), iAffCount, iConCount As Integer
        Dim SnpOut() As SNP
        Dim Y2 As Person

        If xmlFile = False Then Exit Sub

        If blnfrmChromo = False Then
            ' Each list starts with one slot; every patient is written into the last slot and the
            ' array then grows, so after the loop each list has one spare slot at the end.
            ReDim AffectedNames(0), ControlNames(0), AffectedID(0), ControlID(0)

            For Each Y2 In ColKids

                If Y2.File1 <> "" Or Y2.File2 <> "" Then
                    If Y2.Affected = True Then
                        AffectedNames(AffectedNames.GetUpperBound(0)) = Y2.FullName(False)
                        AffectedID(AffectedID.GetUpperBound(0)) = Y2.ID
                        ReDim Preserve AffectedNames(AffectedNames.Length), AffectedID(AffectedID.Length)
                    Else
                        ControlNames(ControlNames.GetUpperBound(0)) = Y2.FullName(False)
                        ControlID(ControlID.GetUpperBound(0)) = Y2.ID
                        ReDim Preserve ControlNames(ControlNames.Length), ControlID(ControlID.Length)
                    End If
                    total += 1
                End If
            Next

            ' An upper bound of Length - 2 removes that spare slot. Example: two affected patients
            ' leave AffectedNames with three slots, and bound 1 keeps two; with none, the bound
            ' becomes -1 and the list is empty.
            ReDim Preserve AffectedNames(AffectedNames.Length - 2), AffectedID(AffectedID.Length - 2), ControlNames(ControlNames.Length - 2), ControlID(ControlID.Length - 2)
            ' iAffCount holds the affected count and iConCount the control count; SetStatus
            ' receives them in that order.
            iAffCount = AffectedID.Length
            iConCount = ControlID.Length

            ' total counts only patients with a data file, affected and controls together.
            SortArrays(total)
            'get percentages for each SNP id on chromosome
            ReDim Affected(1)
            For x = 1 To 23
                ' The pair is reset for each chromosome, and each SetStatus call returns the pair
                ' passed to the next marker.
                Affected(0) = 0 : Affected(1) = 0
                SnpOut = SNPArray(x)
                For x1 = 0 To SnpOut.GetUpperBound(0)
                    If SnpOut(x1).Type = MarkerType.SNP Then
                        Affected = SnpOut(x1).SetStatus(iAffCount, iConCount, AffectedID, ControlID, Affected)
                    Else
                        ' Non-SNP markers are cast so that Microsatellite's own SetStatus runs.
                        Affected = DirectCast(SnpOut(x1), Microsatellite).SetStatus _
                        (iAffCount, iConCount, AffectedID, ControlID, Affected)
                    End If
                Next
            Next

            ' sRegions is rebuilt from the region combo so the window receives the current list.
            ReDim sRegions(cboPicDraw.Items.Count - 1)
            For x1 = 0 To sRegions.GetUpperBound(0)
                sRegions(x1) = cboPicDraw.Items(x1).ToString
            Next

            frmChromo = New frmChromosome(SNPArray, True, AffectedNames, AffectedID, ControlNames, ControlID, sRegions)
            ' The window hands its region selection back through PassSelection to GetData.
            AddHandler frmChromo.PassSelection, AddressOf GetData

            frmChromo.Show()
            blnfrmChromo = True
        Else
            frmChromo.Show()
        End If
    End Sub

    ''' <summary>
    ''' Takes the window's region selection, replaces cboPicDraw's items and sRegions with it, and
    ''' clears blnfrmChromo so the next btnShowChromo click builds a new window.
    ''' </summary>
    Private Sub GetData(ByVal StrSelection() As String)
        blnfrmChromo = False
        With cboPicDraw
            .Items.Clear()
            .Items.AddRange(StrSelection)
            If .Items.Count > 0 Then
                .Enabled = True
                .SelectedIndex = 0
            Else
                .Enabled = False
            End If
        End With
        ' Arrays are reference types, so sRegions now refers to the same array the window passed
        ' in.
        sRegions = StrSelection
    End Sub

#Region " Create Graphic Family Diagram... "

    Private WithEvents frmPed As Pedigree
    ''' <summary>
    ''' The Pedigree dialog works on the copies from MakeCol, not on ColKids; its closing event
    ''' calls frmPedClosing, which decides whether the copies replace ColKids.
    ''' </summary>
    Private Sub btnGraphic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGraphic.Click
        Dim col As Collection = MakeCol(Me.ColKids, 1)
        Me.frmPed = New Pedigree(col, Me.intFam)
        AddHandler frmPed.frmpedclosing, AddressOf Me.frmPedClosing
        frmPed.ShowDialog()
        Me.frmPed = Nothing
    End Sub

    ''' <summary>
    ''' Copies every person in Me.ColKids into a new collection keyed by ID, turning negative family
    ''' numbers positive.
    ''' </summary>
    Private Function MakeCol(ByVal colP As Collection, ByVal FamilyID As Integer) As Collection
        Dim X As Person
        Dim cP As New Collection
        Dim Mo, Fa, FamID As Integer
        Dim Ge As Person.PersonGender
        Dim mPe As Person
        Dim Af As Boolean

        For Each X In Me.ColKids
            With X
                Mo = .Mother
                Fa = .Father
                FamID = .Family
                If FamID < 0 Then FamID = 0 - FamID
                Ge = .Gender
                Af = .Affected
            End With
            ' There are three cases: no father and family 0, no father but a family number, and a
            ' known father, where both parent IDs are copied.
            If Fa = 0 And FamID = 0 Then 'First founder...
                ' Founders with no family number get parents 10000 and 20000. frmPedClosing drops
                ' persons with those IDs and turns parents 10000 and 20000 back into 0.
                mPe = New Person(X.ID, True, Af, 10000, 20000, FamID, Ge, 30)
            ElseIf Fa = 0 Then
                mPe = New Person(X.ID, True, X.Affected, True, FamID, Ge, 30)
            Else
                mPe = New Person(X.ID, True, Af, Fa, Mo, FamID, Ge, 30)
            End If
            ' File names are copied with File1Silent and File2Silent; frmPedClosing later reads
            ' UpdatedFile1 and UpdatedFile2 to choose which patients' SNP data to reload.
            mPe.File1Silent(X.File1)
            mPe.File2Silent(X.File2)
            mPe.FirstName = X.FirstName
            mPe.LastName = X.LastName
            mPe.Carrier = X.Carrier
            mPe.Alive = X.Alive
            cP.Add(mPe, mPe.ID.ToString)
            Ge = Person.PersonGender.Male
            Af = False
            Fa = 0
            Mo = 0
            FamID = 0
            mPe.Dispose()
        Next

        Return cP
    End Function

    ''' <summary>
    ''' After a Yes answer, replaces ColKids and the patient, parent and file combos with the
    ''' persons returned by the pedigree window; a No answer leaves all current data as it was.
    ''' </summary>
    Public Sub frmPedClosing(ByVal col As Collection, ByVal intFam As Integer)
        Dim x As MsgBoxResult
        Dim mP As Person
        Dim colP As New Collection
        x = MsgBox("Saving this data may overwrite the orginal data " & vbCrLf & "including SNP results data." & vbCrLf & "Do you want to overwrite it?", MsgBoxStyle.YesNo, "Overwrite orginal data.")
        If x = MsgBoxResult.No Then Exit Sub
        ' empty combo boxes to rebuild.
        cboPatFile.Items.Clear()
        cboPatFile.Items.Add("New affected patient")
        cboPatFile.Items.Add("New UNaffected patient")
        cboPatMicro.Items.Clear()
        cboPatientID.Items.Clear()
        cboFather.Items.Clear()
        cboFather.Items.Add("0")
        cboMother.Items.Clear()
        cboMother.Items.Add("0")
        ColKids = New Collection

        For Each mP In col
            ' A failure on one person, such as a repeated ID key, skips that person and the loop
            ' goes on.
            Try
                ' The placeholder founders are left out, and only real persons are added back.
                If mP.ID = 10000 Or mP.ID = 20000 Then
                Else
                    If mP.Father = 10000 Then mP.Father = 0
                    If mP.Mother = 20000 Then mP.Mother = 0
                    If mP.Gender = Person.PersonGender.Male Then
                        cboFather.Items.Add(mP.ID.ToString)
                    Else : cboMother.Items.Add(mP.ID.ToString)
                    End If
                    cboPatFile.Items.Add(mP.ID.ToString)
                    cboPatMicro.Items.Add(mP.ID.ToString)
                    Me.cboPatientID.Items.Add(mP.ID.ToString)
                    ' Repeated on each pass so the box selects its first ID as soon as one is
                    ' present.
                    Me.cboPatientID.SelectedIndex = 0
                    Me.ColKids.Add(mP, mP.ID.ToString)
                    ' For a person whose data file changed, the old SNP data is removed first.
                    ' Each non-empty file is then added again as file 1 or 2, and CheckAdded runs
                    ' last.
                    If mP.UpdatedFile1 = True Or mP.UpdatedFile2 = True Then
                        DeleteSNPs(mP.ID, mP.Affected)
                        If mP.File1 <> "" Then AddSNPFile(mP, mP.UpdatedFile1, 1)
                        If mP.File2 <> "" Then AddSNPFile(mP, mP.UpdatedFile2, 2)
                        CheckAdded(mP.ID, mP.Affected)
                    End If
                End If

            Catch
            End Try
        Next
    End Sub
#End Region
#End Region

#Region "BTN Clear/import Button Click"
    ''' <summary>
    ''' The Tag held the full path set by btnDataFile1_Click, while the Text shows only the file
    ''' name.
    ''' </summary>
    Private Sub btnClear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear1.Click
        Me.lblFileName1.Text = ""
        Me.lblFileName1.Tag = ""
        Me.btnClear1.Enabled = False
    End Sub

    Private Sub btnClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear2.Click
        Me.lblFileName2.Text = ""
        Me.lblFileName2.Tag = ""
        Me.btnClear2.Enabled = False
    End Sub

    ''' <summary>
    ''' Lets the user pick a genotype file, and cancelling clears any earlier choice.
    ''' </summary>
    Private Sub btnDataFile1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataFile1.Click
        Dim sTxt As String
        sTxt = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Affymetrix data file.", "Affymetrix genotype file. (*.xls;*.txt)|*.xls;*.txt")
        If (sTxt = "Cancel" Or sTxt = "") Then
            Me.lblFileName1.Text = ""
            Me.lblFileName1.Tag = ""
            Me.btnClear1.Enabled = False
            Exit Sub
        End If
        ' Example: "data\p1.txt" is shown as "p1.txt", while Tag keeps the whole path.
        lblFileName1.Text = sTxt.Substring(sTxt.LastIndexOf("\") + 1)
        lblFileName1.Tag = sTxt
        Me.btnClear1.Enabled = True
    End Sub
#End Region

End Class
