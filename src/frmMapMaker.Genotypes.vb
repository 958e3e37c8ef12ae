' Loads patients' SNP genotype text files into per-chromosome SNP collections, sorts those SNPs
' into arrays, and writes the family, its patients and every SNP out to a tab-separated dataset
' file; the other handlers look up, report on, validate and delete patients on the form.
' SNPFillerWorker is the entry for data: each call merges one patient's file into
' cSNP(chromosome), keyed by a normalised RS name, so a marker seen before only gains that
' patient's call. SortArrays then copies cSNP into SNPArray, optionally dropping or blanking
' calls. SaveTemplateFile has to run it first so that SNPArray is current before export. The
' collections ColKids, cSNP and SNPArray, and the path strDataBase, are shared by all of these.
Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form

#Region "Vaiables"
#End Region


#Region " SNP gathering "

    ''' <summary>
    ''' Reads one patient's tab-separated genotype file, where cM, Genotype, SNP_ID, SNP_RS, Chromo
    ''' and Phys are zero-based column indexes; cM = 0 means there is no centimorgan column. It
    ''' returns 1 after the whole file is read, or -1 after an error message has been shown.
    ''' No-calls and heterozygous X calls are tallied onto the patient.
    ''' </summary>
    Private Function SNPFillerWorker(ByVal kid As Person, ByVal cM As Integer, ByVal Genotype As Integer, ByVal SNP_ID As Integer, _
                    ByVal SNP_RS As Integer, ByVal Chromo As Integer, ByVal Phys As Integer, ByVal strFile As String) As Integer
        Dim fi As System.IO.StreamReader

        Dim Gen As Byte 'holds SNP genotype
        Dim NoCalls As Integer = 0, X As Integer = 0
        Dim Affected As Boolean
        Dim tmpSNP As SNP
        Dim chno As Integer, cMorgs As Double
        Dim ID As Integer, intPhysical As Integer
        Dim tmpstr As String

        Affected = kid.Affected
        ID = kid.ID

        Dim buffer() As String = New String(0) {}

        Try
            'Open requested file
            Try
                fi = System.IO.File.OpenText(strFile)
            Catch excep As System.Security.SecurityException
                MsgBox("Your OS will not let this program access any files.  " & vbCrLf & _
                        "This may because it is runing from a network drive, " & vbCrLf & _
                        "copy the program to your desktop and retry.", MsgBoxStyle.Critical, "Security issue")
            Catch ex As Exception
                ' Any other open failure becomes this message, which the outer Catch shows before
                ' returning -1.
                Throw New Exception("Could not open file, it may be open in another programme.")
            End Try

            'Start working through file
            While fi.Peek > 0

                'Read line to buffer then split into individual fields
                buffer = fi.ReadLine.Split(ControlChars.Tab)

                'Make sure line is complete - more than for items and physical postion is not blank
                If buffer.Length > 4 AndAlso buffer.Length > Phys AndAlso buffer.Length > SNP_RS AndAlso Not buffer(Phys).Trim = "" AndAlso Not buffer(SNP_RS).Trim = "" Then
                    ' A line that fails to parse, for example a non-numeric position or a genotype
                    ' column past the end of the line, is skipped silently and reading carries on.
                    Try

                        'SNP RS number
                        tmpstr = buffer(SNP_RS).Trim.ToUpper
                        ' Leading zeros after "RS" are stripped one at a time, so "rs00123"
                        ' becomes "RS00123", then "RS0123", then "RS123"; that key lets
                        ' differently padded names merge into one SNP.
                        Do
                            tmpstr = tmpstr.Replace("RS0", "RS").Trim
                        Loop While tmpstr.IndexOf("RS0") <> -1

                        'Postion in physical base
                        intPhysical = CInt(buffer(Phys).Trim)

                        ' Genotype as a byte
                        Select Case buffer(Genotype).Trim.ToUpper
                            Case "AA" 'AA Genotype
                                Gen = 1
                            Case "BB" 'BB Genotype
                                Gen = 2
                            Case "AB" 'AB Genotype
                                Gen = 3
                            ' Only these two spellings count as no-calls; any other unrecognised
                            ' text is stored as 0 and is not counted.
                            Case "NOCALL", "NOCALLS" 'NoCall Genotype
                                NoCalls += 1
                                Gen = 4
                            Case Else 'Unknown call, stored as missing
                                Gen = 0
                        End Select

                        'Chromo. as integer
                        If Char.IsDigit(buffer(Chromo)(0)) Then
                            chno = CInt(buffer(Chromo).Trim)
                        ElseIf buffer(Chromo).Trim.StartsWith("X") Then
                            chno = 23
                            ' Heterozygous X calls are counted here, before the SNP is stored.
                            If Gen = 3 Then 'Het. X
                                X += 1
                            End If
                        ElseIf buffer(Chromo).Trim.StartsWith("Y") Then
                            chno = 24
                        ElseIf buffer(Chromo).Trim.StartsWith("M") Then
                            chno = 25
                        Else
                            chno = CInt(buffer(Chromo).Trim)
                        End If

                        'cM range
                        Try
                            ' A cM value that cannot be parsed falls back to 0.0 instead of
                            ' dropping the line.
                            If cM <> 0 Then
                                cMorgs = CDbl(buffer(cM).Trim)
                            Else
                                cMorgs = 0.0
                            End If
                        Catch ex As Exception
                            cMorgs = 0.0
                        End Try

                        ' Only chromosomes 1 to 23 are stored, so Y (24) and M (25) lines are
                        ' parsed but kept nowhere. Their no-calls have already been added to
                        ' NoCalls, though.
                        If chno < 24 Then
                            'Create SNP
                            If cSNP(chno).Contains(tmpstr) Then 'Existing SNP so add data
                                ' The same RS key on the same chromosome adds this patient's call
                                ' to the existing SNP object instead of creating a duplicate.
                                DirectCast(cSNP(chno).Item(tmpstr), SNP).NewPatient(Gen, chno, ID, intPhysical, cMorgs, Affected)

                            Else
                                tmpSNP = New SNP(tmpstr, buffer(SNP_ID).Trim, ID, Gen, chno, intPhysical, cMorgs, Affected)
                                ' Place is the collection size before the add, so the first SNP of
                                ' a chromosome gets 0, the next 1, in order of first appearance
                                ' across the files read.
                                tmpSNP.Place = cSNP(chno).Count
                                cSNP(chno).Add(tmpSNP, tmpstr)
                            End If

                            tmpSNP = Nothing
                        End If
                    Catch e As Exception
                    End Try
                End If
                'Make sure is at the end of file
            End While

            'Close file
            fi.Close()
            ' File 1 starts the patient's counts afresh and file 2 adds to them.
            If strFile = kid.File1 Then kid.NoCall = 0 : kid.X = 0
            kid.NoCall += NoCalls : kid.X += X
            ' A successful read sets xmlFile and enables the re-create menu item.
            xmlFile = True
            miReCreate.Enabled = True
            Return 1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
            Return -1
        Finally
            Try
                ' The Finally closes the reader on every path; any exception from Close is
                ' ignored.
                fi.Close()
            Catch ex As Exception

            End Try
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Calls Added for the given patient on every SNP of chromosomes 1 to 23. NoSNPs is set only
    ''' when at least one SNP exists in those collections.
    ''' </summary>
    Private Sub CheckAdded(ByVal PatientID As Integer, ByVal Affected As Boolean)
        Dim Sloop As Integer
        For Sloop = 1 To 23
            For Each SNP As SNP In cSNP(Sloop)
                SNP.Added(PatientID, Affected)
                NoSNPs = True
            Next SNP
        Next Sloop
    End Sub

#Region " Misc. "

    'Sort SNPs into ascending order of Kb. position
    Private Sub SortArrays(ByVal NumberOfPatients As Integer)
        ' Rebuilds SNPArray(1..23) from cSNP. NumberOfPatients acts only as a switch: a value of
        ' -1 turns off both the aberrant-SNP filter and the discard pass.
        Dim tmpNodes As SNP()
        Dim twodsort As New TwoDSort
        Dim Chromo As Integer
        Dim Count As Integer

        For Chromo = 1 To 23
            ' The first loop counts the SNPs not flagged AberrantSNP and the second fills them in,
            ' so the array is exactly that size. If none qualify, ReDim to -1 gives an empty
            ' array.
            If chkNoNoCalls.Checked And NumberOfPatients > -1 Then
                Dim SnpLoop As SNP
                Count = 0
                For Each SnpLoop In cSNP(Chromo)
                    If Not SnpLoop.AberrantSNP Then Count += 1
                Next SnpLoop
                ReDim tmpNodes(Count - 1)
                Count = 0
                For Each SnpLoop In cSNP(Chromo)
                    If Not SnpLoop.AberrantSNP Then
                        tmpNodes(Count) = SnpLoop
                        Count += 1
                    End If
                Next SnpLoop

            Else
                ' An empty collection gives Count = -1, so ReDim makes an empty array and the loop
                ' adds nothing.
                Count = cSNP(Chromo).Count - 1
                ReDim tmpNodes(Count)
                Count = 0
                For Each SnpLoop As SNP In cSNP(Chromo)
                    tmpNodes(Count) = SnpLoop
                    Count = Count + 1
                Next SnpLoop
            End If
            ' The TwoDSort comparer sets the order that both the discard pass and export rely on.
            Array.Sort(tmpNodes, twodsort)
            SNPArray(Chromo) = tmpNodes
        Next Chromo

        ' For each patient, this walks the sorted SNPs and counts consecutive non-heterozygous
        ' calls. A heterozygous call that comes after more than 40 of them is set to no-call. For
        ' example, 41 homozygous SNPs followed by an AB call blanks that call, while after 40 it
        ' is kept; either way the run restarts at 0.
        If chkDiscard.Checked And NumberOfPatients > -1 Then 'Turn aberrent recombinants into NoCalls
            Dim SnpLoop As Integer
            Dim xID As String
            Dim Distance As Integer

            For Chromo = 1 To 23
                ' An upper bound above 0 means at least two SNPs, so a chromosome holding only one
                ' SNP is skipped.
                If SNPArray(Chromo).GetUpperBound(0) > 0 Then
                    For Each CurrPat As Person In ColKids
                        ' Every patient is checked by its own ID; one without genotypes is never
                        ' heterozygous, so nothing of it changes.
                        xID = CurrPat.ID.ToString
                        ' Starting at 0 for each patient means that a heterozygous call preceded
                        ' by more than 40 non-heterozygous SNPs at the start of the chromosome is
                        ' blanked too.
                        Distance = 0
                        For SnpLoop = 0 To SNPArray(Chromo).GetUpperBound(0)
                            If Not SNPArray(Chromo)(SnpLoop).Heterozygous(xID) Then
                                Distance += 1

                            Else 'Het for xID
                                If Distance > 40 Then 'Stop recombination switch
                                    SNPArray(Chromo)(SnpLoop).SetToNOCall(xID)
                                    Distance = 0
                                Else
                                    Distance = 0
                                End If
                            End If
                        Next SnpLoop
                    Next CurrPat
                End If
            Next Chromo
        End If
    End Sub

#End Region

#Region "Read template"

    Private Sub btnFindP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindP.Click
        FindThem()
    End Sub
    ''' <summary>
    ''' Looks up the trimmed ID in ColKids and copies that patient's family ID, names, parents,
    ''' gender and affection status onto the form. The add button then reads "Update." even when no
    ''' patient matched.
    ''' </summary>
    Private Function FindThem() As Boolean
        Try
            Dim kid As Person
            If cboPatientID.Text <> "" Then
                If ColKids.Contains(cboPatientID.Text.Trim) Then
                    kid = DirectCast(ColKids.Item(cboPatientID.Text.Trim), Person)

                    txtFamPatID.Text = FamilyID
                    txtFirstName.Text = kid.FirstName
                    txtLastName.Text = kid.LastName

                    cboFather.Text = (kid.Father.ToString)
                    cboMother.Text = (kid.Mother.ToString)

                    ' Any gender other than Male is shown as female.
                    If kid.Gender = Person.PersonGender.Male Then
                        rboMale.Checked = True
                        rboFemale.Checked = False
                    Else
                        rboMale.Checked = False
                        rboFemale.Checked = True
                    End If

                    chkAffected.Checked = kid.Affected
                End If
            End If
            btnAddP.Text = "Update."
        Catch ex As System.Data.ConstraintException
            FindThem = False
        Catch ex As Exception
            FindThem = False
        End Try

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Removes the patient whose ID is typed in cboPatientID from ColKids, clears the entry fields
    ''' and removes the ID from the combo lists.
    ''' </summary>
    Private Sub btnDeleteP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteP.Click
        If ColKids.Count = 0 Then Exit Sub
        Try
            If MsgBox("Do you want to delete this patient and all related data?", _
            MsgBoxStyle.YesNo, "Delete this Individual.") = MsgBoxResult.Yes Then
                ' Non-numeric text throws here and ends in the "No patient found" message.
                Dim PID As Integer = CInt(cboPatientID.Text)
                'Delete from Arraylist
                If ColKids.Contains(PID.ToString) Then
                    ColKids.Remove(PID.ToString)
                Else
                    MsgBox("No patient found with this ID.", MsgBoxStyle.Information, "Error")
                    Exit Sub
                End If

                'Clear textboxes in Add patient region
                Me.txtFirstName.Clear()
                Me.txtLastName.Clear()
                rboMale.Checked = False
                rboFemale.Checked = False
                ' Parent boxes reset to their first item.
                cboFather.Text = cboFather.Items(0).ToString
                cboMother.Text = cboMother.Items(0).ToString
                Dim Ploop As Integer

                'Remove from lists in combo boxes 
                For Ploop = 0 To cboPatientID.Items.Count - 1
                    ' Items are compared as integers but removed by the string PID.ToString, so
                    ' the item must be stored in that exact form to disappear.
                    If CInt((cboPatientID.Items(Ploop))) = PID Then
                        cboPatientID.Items.Remove(PID.ToString)
                        Exit For
                    End If
                Next Ploop

                For Ploop = 0 To cboFather.Items.Count - 1
                    If CInt((cboFather.Items(Ploop))) = PID Then
                        cboFather.Items.Remove(PID.ToString)
                        Exit For
                    End If
                Next Ploop

                For Ploop = 0 To cboMother.Items.Count - 1
                    If CInt((cboMother.Items(Ploop))) = PID Then
                        cboMother.Items.Remove(PID.ToString)
                        Exit For
                    End If
                Next Ploop

                For Ploop = 0 To cboPatFile.Items.Count - 1
                    ' The ID is removed from cboPatMicro only when it is also found in cboPatFile.
                    If CInt((cboPatFile.Items(Ploop))) = PID Then
                        cboPatFile.Items.Remove(PID.ToString)
                        cboPatMicro.Items.Remove(PID.ToString)
                        Exit For
                    End If
                Next Ploop

            End If
        Catch ex As Exception
            MsgBox("No patient found with this ID.", MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    Private Sub btnStat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStat.Click

        Try
            ' These prefixes are cleared for affected or male patients. An unaffected female reads
            ' "an unaffected female" and an affected male reads "an affected male".
            Dim Affection As String = "un" 'either false or true
            Dim Gender As String = "fe" 'Gender 

            Dim kid As Person = DirectCast(ColKids.Item(cboPatientID.Text), Person)

            'Determine if patient is a male or female affected
            If kid.Affected Then Affection = ""
            If kid.Gender = Person.PersonGender.Male Then Gender = ""

            Dim F As Person, M As Person 'These colleciton will holds parents

            Dim sFatherFirstName As String = ""
            Dim sFatherLastName As String = ""
            Dim sMotherFirstName As String = ""
            Dim sMotherlastname As String = ""

            ' A father ID of 0, or the placeholder 10000 of a patient added with a file, means no
            ' parents were entered, and the mother is then not looked up either.
            If kid.Father = 0 Or kid.Father = 10000 Then
                sFatherFirstName = " not"
                sFatherLastName = " entered"
                sMotherFirstName = " not"
                sMotherlastname = " entered"
            Else
                'Get Fathers details
                F = DirectCast(ColKids.Item(kid.Father.ToString), Person)
                sFatherFirstName = F.FirstName
                sFatherLastName = F.LastName

                'Get Mothers details
                M = DirectCast(ColKids.Item(kid.Mother.ToString), Person)
                sMotherFirstName = M.FirstName
                sMotherlastname = M.LastName
            End If

            'Work out offspring numbers
            Dim Children As Integer

            ' Offspring are counted through the Father field for males and through the Mother
            ' field for everyone else.
            If kid.Gender = Person.PersonGender.Male Then
                For Each Child As Person In ColKids
                    If Child.Father = kid.ID Then
                        Children += 1
                    End If
                Next
            Else
                For Each Child As Person In ColKids
                    If Child.Mother = kid.ID Then
                        Children += 1
                    End If
                Next
            End If

            Dim strReport As String
            strReport = "This patient is an " & Affection & "affected " & Gender & "male." & vbCrLf
            strReport = strReport & "Who's parents are: " & sFatherFirstName & " " & sFatherLastName & " (father) and " & sMotherFirstName & " " & sMotherlastname & " (mother)."
            strReport = strReport & vbCrLf & "This individual has " & Children.ToString & " offspring."

            ' Only File1 is checked, so a patient with just File2 set is reported as having no SNP
            ' data.
            If kid.File1 = "" Then
                strReport = strReport & vbCrLf & "This patient as no SNP data."
            Else
                ' NoCall and X are the totals that SNPFillerWorker keeps on the patient.
                strReport = strReport & vbCrLf & "This person's SNP data has " & kid.NoCall.ToString & " 'No Calls' and " & kid.X.ToString & " SNPs on chromosome X are heterozygous."
            End If
            MsgBox(strReport, MsgBoxStyle.Information, "Information")
        Catch ex As Exception
            MsgBox("Could not find information on this individual -" & cboPatientID.Text & ".", MsgBoxStyle.Information, "Information")
        End Try
    End Sub

    Private Sub cboPatientID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboPatientID.KeyPress
        ' Typing a new ID switches the button back from the "Update." that FindThem sets.
        btnAddP.Text = "Add."
    End Sub

    ''' <summary>
    ''' Rejects IDs that are not integers or are below 1; setting Cancel keeps focus in the box.
    ''' CInt rounds, so "2.5" becomes 2 and is accepted, while "0.4" becomes 0 and is rejected.
    ''' </summary>
    Private Sub cboPatientID_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboPatientID.Validating
        Try
            Dim tmp As Integer
            tmp = CInt(cboPatientID.Text.Trim)
            If tmp < 1 Then
                MsgBox("The patient ID should be a whole number greater than 0", MsgBoxStyle.Information, "Format error")
                e.Cancel = True
            End If
        Catch excep As Exception
            MsgBox("The patient ID should be a whole number", MsgBoxStyle.Information, "Format error")
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFamilyDisease.KeyDown, txtFamilyPhenotype.KeyDown, txtFamily.KeyDown
        ' Suppressing Enter stops the key from being processed by these text boxes.
        If e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True
    End Sub

    Private Sub miSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSave.Click
        Dim FileName As String

        ' An existing strDataBase is overwritten without asking; otherwise the user picks a name.
        ' A result of "Cancel" or an empty string aborts the save.
        If System.IO.File.Exists(strDataBase) = False Then
            FileName = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save Data Base as?", "Genotype Dataset file. (*.SNP)|*.SNP")
        Else
            FileName = strDataBase
        End If

        If FileName = "Cancel" Or FileName = "" Then Exit Sub

        Try
            ' The path is recorded before saving, so it changes even if the save then fails.
            strDataBase = FileName
            SaveTemplateFile(strDataBase)
        Catch ex As Exception
            MsgBox("Data base not save due to an error.", MsgBoxStyle.Information, "Error.")
        End Try
    End Sub
    Private Sub miSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSaveAs.Click
        Dim FileName As String
        ' Save As always asks for a name, then shares the save path and error handling with
        ' miSave.
        FileName = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save Data Base as?", "Genotype Dataset file. (*.SNP)|*.SNP")

        If FileName = "Cancel" Or FileName = "" Then Exit Sub

        Try
            strDataBase = FileName
            SaveTemplateFile(strDataBase)

        Catch ex As Exception
            MsgBox("Data base not save due to an error.", MsgBoxStyle.Information, "Error.")
        End Try

    End Sub
    ''' <summary>
    ''' Writes the dataset in this order: FamilyID, DiseaseID and DiseaseInfo lines, region lines
    ''' starting with "|", one "@" line per patient, one "~" line of IDs with files, then one line
    ''' per SNP. The parameter shadows the form's strDataBase.
    ''' </summary>
    Private Sub SaveTemplateFile(ByVal strDataBase As String)

        'Where the template data will be stored
        Dim tempFile As System.IO.StreamWriter
        'Spare vairables
        Dim loop1 As Integer
        Dim Count As Integer
        Dim tmpstr As String
        'Local collection of patients which files have been defined
        Dim Files() As String

        For Each Person As Person In ColKids
            If Person.File1 <> "" Or Person.File2 <> "" Then Count += 1
        Next

        ' Files is sized to the patients with File1 or File2 set; with none, ReDim to -1 gives an
        ' empty array.
        ReDim Files(Count - 1) 'Dervie array of required size

        Dim SNP() As SNP 'Local for patient Kbase for the SNPs

        Try
            tempFile = New System.IO.StreamWriter(strDataBase, False)

            'passes main Family information to template file
            tempFile.WriteLine(FamilyID)

            'passes main disease information to template file
            tempFile.WriteLine(DiseaseID)
            tempFile.WriteLine(DiseaseInfo)

            'Write regions to file - with | as the first character
            For loop1 = 0 To cboPicDraw.Items.Count - 1
                tempFile.WriteLine("|" & cboPicDraw.Items(loop1).ToString)
            Next loop1

            'Start to add individual people to template file
            Count = 0
            Dim sCol As String
            For Each Person As Person In ColKids
                ' The tab-separated fields are @ID, father, mother, gender, first name, last name,
                ' Affected as "True" or "False", File1 and File2.
                sCol = "@" & Person.ID.ToString

                ' A father of 10000 or below 0 writes both parents as 0, and the mother ID is then
                ' not written.
                If Person.Father = 10000 Then
                    sCol = sCol & Chr(9) & "0"
                    sCol = sCol & Chr(9) & "0"
                ElseIf Person.Father < 0 Then
                    sCol = sCol & Chr(9) & "0"
                    sCol = sCol & Chr(9) & "0"
                Else
                    sCol = sCol & Chr(9) & Person.Father.ToString
                    sCol = sCol & Chr(9) & Person.Mother.ToString
                End If

                If Person.Gender = Person.PersonGender.Male Then
                    sCol = sCol & Chr(9) & "Male"
                Else
                    sCol = sCol & Chr(9) & "Female"
                End If
                sCol = sCol & Chr(9) & (Person.FirstName.ToString)
                sCol = sCol & Chr(9) & (Person.LastName.ToString)
                sCol = sCol & Chr(9) & (Person.Affected.ToString)
                sCol = sCol & Chr(9) & Person.File1
                sCol = sCol & Chr(9) & Person.File2

                If Person.File1 <> "" Or Person.File2 <> "" Then
                    ' Files keeps ColKids order, which is the order of the "~" line and of the
                    ' list passed to Export, so the SNP columns line up with those IDs.
                    Files(Count) = Person.ID.ToString
                    Count += 1
                End If
                tempFile.WriteLine(sCol)
            Next Person

            'Add Kids into coded map file.
            tmpstr = ""
            For Count = 0 To Files.GetUpperBound(0)
                tmpstr = tmpstr & Chr(9) & Files(Count)
            Next Count

            ' Mid(tmpstr, 2) drops the leading tab added before the first ID; with no patient files
            ' the line is a bare "~".
            tempFile.WriteLine("~" & Mid(tmpstr, 2))

            ' Passing -1 keeps every SNP and skips the discard pass. The saved file therefore holds
            ' all markers, only sorted.
            SortArrays(-1)

            'Work through SNPs
            Dim SnpLoop As Integer
            For loop1 = 1 To 23
                ' After SortArrays(-1) this holds every SNP of the chromosome; an empty one has an
                ' upper bound of -1, so its loop does not run.
                SNP = SNPArray(loop1)
                For SnpLoop = 0 To SNP.GetUpperBound(0)
                    tempFile.WriteLine(SNP(SnpLoop).Export(Files))
                Next SnpLoop
            Next loop1

        Catch excp As Exception
            ' The exception is rethrown so that miSave and miSaveAs show their error message.
            Throw
        Finally
            Try
                tempFile.Close()
            Catch exp As Exception
            End Try
        End Try
    End Sub


End Class
