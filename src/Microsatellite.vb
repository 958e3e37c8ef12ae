' Holds one microsatellite marker's genotype calls for a set of patients and turns them into
' linkage summaries, export text and drawing. Each call is stored as a Point in a Collection keyed
' by the patient ID string: (allele, 0) for a homozygote, (allele1, allele2) for a heterozygote
' and (-1, -1) for no call. Per-group count arrays are kept in step as patients are added or
' deleted. SetStatus must run before DrawLine, DrawHeteroLine, Info and the flag and run
' properties, because it fills the result arrays, flags and run counters they read. Option Strict
' Off lets the string alleles convert to integers implicitly.
Option Strict Off

Imports System.Math

Public Class Microsatellite
    Inherits SNP

    Private Missing, HomoC, HomoAny As Boolean
    Private MS, aGenotypes, uGenotypes As String
    ''' <summary>
    ''' AffResult and UnAffResult hold one code per patient in SetStatus order: the allele for a
    ''' homozygote, -1 for a heterozygote and -2 for no call. BlueCount and RedCount copy the run
    ''' counters that SetStatus was given.
    ''' </summary>
    Private AffResult(), UnAffResult(), BlueCount, RedCount, iPlace As Integer
    Private Affpeople(), UnAffPeople() As Integer, cM_Dist As Double
    ''' <summary>
    ''' result maps the patient ID string to that patient's encoded Point. Common is the allele
    ''' shared by every homozygous affected patient, or -3 when there is none.
    ''' </summary>
    Private result As New Collection, Chr_Name, Mb_Dist, Common As Integer

    ''' <summary>
    ''' Indexed by status: 0 is no call, 1 is homozygous and 3 is heterozygous. Each array holds the
    ''' counts for one group, affected or unaffected.
    ''' </summary>
    Dim AffNosGenotype(4) As Integer, UnAffNosGenotype(4) As Integer

    ''' <summary>
    ''' Builds a marker with no patients, so the collection and both count arrays start empty.
    ''' </summary>
    Public Sub New(ByVal MS_Name As String, ByVal Chromosome As Integer, ByVal MBDist As Integer, ByVal cMDist As Double)
        MyBase.New(MS_Name, Chromosome, MBDist, cMDist)

        Me.MS = MS_Name.ToUpper
        Chr_Name = Chromosome
        Mb_Dist = MBDist
        cM_Dist = cMDist

    End Sub
    ''' <summary>
    ''' Builds a marker holding a single patient. An unparsable allele or a missing second element
    ''' sends the catch block to set the no-call point.
    ''' </summary>
    Public Sub New(ByVal MS_Name As String, ByVal PatientID As Integer, ByVal Genotype() As String, ByVal Chromosome As Integer, ByVal MBDist As Integer, ByVal cMDist As Double, ByVal Affected As Boolean)
        MyBase.New(MS_Name, Chromosome, MBDist, cMDist)

        Dim Status As Integer, GenotypeStatus As Point

        Try
            GenotypeStatus.X = Genotype(0)
            GenotypeStatus.Y = Genotype(1)
        Catch e As Exception
            GenotypeStatus.X = -1
            GenotypeStatus.Y = -1
        End Try


        ' Equal called alleles are collapsed to (allele, 0). Y = 0 is how every other method
        ' recognises a homozygote; a missing call stays (-1, -1).
        If GenotypeStatus.Y = GenotypeStatus.X AndAlso GenotypeStatus.X <> -1 Then
            Status = 1
            GenotypeStatus.Y = 0
        ElseIf GenotypeStatus.X = -1 Then
            Status = 0
        Else
            Status = 3
        End If

        Me.MS = MS_Name.ToUpper
        result.Add(GenotypeStatus, PatientID.ToString)

        Chr_Name = Chromosome
        Mb_Dist = MBDist
        cM_Dist = cMDist

        ' The patient's status picks which slot of the group's count array is incremented.
        If Affected Then AffNosGenotype(Status) += 1 Else UnAffNosGenotype(Status) += 1

    End Sub
    ''' <summary>
    ''' Builds a marker from parallel arrays of IDs, "a/b" genotype strings and affection flags,
    ''' which must be at least as long as PatientID. For example, "12/12" becomes (12, 0) with
    ''' status 1, "12/15" stays (12, 15) with status 3, and a string without "/" makes Temp(1)
    ''' throw, giving (-1, -1) with status 0.
    ''' </summary>
    Public Sub New(ByVal MS_Name As String, ByVal PatientID() As String, ByVal Genotype() As String, ByVal Chromosome As String, ByVal MBDist As String, ByVal cMDist As String, ByVal Affected() As Boolean)
        MyBase.New(MS_Name, Chromosome, MBDist, cMDist)

        Dim Status, X As Integer, Temp() As String, GenotypeStatus As Point
        Dim dflt As New System.Drawing.Point

        Chr_Name = CInt(Chromosome)
        Mb_Dist = CInt(MBDist)
        cM_Dist = CDbl(cMDist)

        Me.MS = MS_Name.ToUpper

        For X = 0 To PatientID.GetUpperBound(0)
            Temp = Genotype(X).Split("/"c)
            Try
                GenotypeStatus.X = Temp(0)
                GenotypeStatus.Y = Temp(1)
            Catch e As Exception
                GenotypeStatus.X = -1
                GenotypeStatus.Y = -1
            End Try


            If GenotypeStatus.X = GenotypeStatus.Y AndAlso GenotypeStatus.X <> -1 Then
                Status = 1
                GenotypeStatus.Y = 0
            ElseIf GenotypeStatus.X = -1 Then
                Status = 0
            Else
                Status = 3
            End If

            ' A repeated patient ID makes Collection.Add throw. The throw comes before that
            ' patient's count is incremented.
            result.Add(GenotypeStatus, PatientID(X))
            GenotypeStatus = dflt

            If Affected(X) Then AffNosGenotype(Status) += 1 Else UnAffNosGenotype(Status) += 1

        Next X

    End Sub
    ''' <summary>
    ''' Adds one patient to an existing marker, using the same encoding and counting as the
    ''' constructors. A duplicate ID throws at the Add, before the counts change.
    ''' </summary>
    Public Sub NewPatient(ByVal Genotype() As String, ByVal PatientID As Integer, ByVal Affected As Boolean)

        Dim Status As Integer, GenotypeStatus As Point

        Try
            GenotypeStatus.X = Genotype(0)
            GenotypeStatus.Y = Genotype(1)
        Catch e As Exception
            GenotypeStatus.X = -1
            GenotypeStatus.Y = -1
        End Try


        If GenotypeStatus.Y = GenotypeStatus.X AndAlso GenotypeStatus.X <> -1 Then
            Status = 1
            GenotypeStatus.Y = 0
        ElseIf GenotypeStatus.X = -1 Then
            Status = 0
        Else
            Status = 3
        End If

        result.Add(GenotypeStatus, PatientID.ToString)

        If Affected Then AffNosGenotype(Status) += 1 Else UnAffNosGenotype(Status) += 1

    End Sub
     
    ''' <summary>
    ''' Only a patient absent from the collection gets the (-1, -1) placeholder, the no-call count
    ''' increment and the Missing flag. A patient who is already present is left untouched.
    ''' </summary>
    Public Sub Added(ByVal PatientID As Integer, ByVal Genotype() As String, ByVal Affected As Boolean)

        ' This Patient doesn't exist, so add him to this microsatellite and set him as missing the call

        Dim xDefault As New System.Drawing.Point
        xDefault.X = -1
        xDefault.Y = -1

        If Not result.Contains(PatientID.ToString) Then
            result.Add(xDefault, PatientID.ToString)
            If Affected Then AffNosGenotype(0) += 1 Else UnAffNosGenotype(0) += 1
            Missing = True
        End If

    End Sub
    ''' <summary>
    ''' Works out the status again from the stored Y value, so the same count slot that was
    ''' incremented at insertion is decremented here. The caller must pass the same Affected flag
    ''' used when the patient was added, or the other group's count changes.
    ''' </summary>
    Public Sub DeleteGenotype(ByVal PatientID As Integer, ByVal Affected As Boolean)
        Dim GenotypeStatus, dflt As New Point
        Dim Status As Integer

        If result.Contains(PatientID.ToString) Then

            GenotypeStatus = result.Item(PatientID.ToString)

            If GenotypeStatus.Y = 0 Then
                Status = 1
            ElseIf GenotypeStatus.Y = -1 Then
                Status = 0
            Else
                Status = 3
            End If

            If Affected Then
                AffNosGenotype(Status) -= 1
            Else
                UnAffNosGenotype(Status) -= 1
            End If

            result.Remove(PatientID.ToString)

        End If

    End Sub
    ''' <summary>
    ''' Walks the affected patients, then the unaffected ones, recording display text, per-patient
    ''' codes and export codes ("1" homozygous, "3" heterozygous, "4" stored but no call, "0"
    ''' absent). Absent patients are inserted as no call. Status starts at 0, takes the first
    ''' homozygous allele, and any different allele or heterozygote clears HomoC. A heterozygote
    ''' also clears HomoAny. No-call patients leave both flags unchanged, so an all-missing group
    ''' keeps both flags True with Common 0. Patient IDs must be distinct across both arrays, or
    ''' ExportStrings.Add throws.
    ''' </summary>
    Public Function SetStatus(ByVal Nos_Affected As Integer, ByVal Nos_UnAffected As Integer, ByVal Affecteds() As Integer, ByVal UnAffecteds() As Integer, ByVal LastCount() As Integer) As Integer()

        Dim X, Status, Y As Integer, GenotypeStatus, xDefault As Point

        ReDim AffResult(Nos_Affected - 1), UnAffResult(Nos_UnAffected - 1)
        aGenotypes = ""
        uGenotypes = ""
        HomoAny = True : HomoC = True

        xDefault.X = -1
        xDefault.Y = -1

        Affpeople = Affecteds : UnAffPeople = UnAffecteds

        Dim ExportStrings As New Collection

        For X = 0 To Nos_Affected - 1
            If result.Contains(Affecteds(X).ToString) Then
                GenotypeStatus = result.Item(Affecteds(X).ToString)
                If GenotypeStatus.Y = 0 Then
                    aGenotypes &= ControlChars.Tab & GenotypeStatus.X.ToString
                    If Status = 0 Then
                        Status = GenotypeStatus.X
                    ElseIf Status <> GenotypeStatus.X Then
                        HomoC = False
                    End If
                    AffResult(X) = GenotypeStatus.X
                    ExportStrings.Add("1", Affecteds(X).ToString)
                Else
                    If GenotypeStatus.X > 0 Then
                        aGenotypes &= ControlChars.Tab & GenotypeStatus.X.ToString & "/" & GenotypeStatus.Y.ToString
                        HomoAny = False : HomoC = False : Status = -2
                        AffResult(X) = -1
                        ExportStrings.Add("3", Affecteds(X).ToString)
                    Else
                        aGenotypes &= ControlChars.Tab & "--/--"
                        AffResult(X) = -2
                        ExportStrings.Add("4", Affecteds(X).ToString)
                    End If

                End If
            Else
                aGenotypes &= ControlChars.Tab & "--/--"
                result.Add(xDefault, Affecteds(X).ToString)
                AffResult(X) = -2
                ExportStrings.Add("0", Affecteds(X).ToString)
            End If
        Next X

        ' determine linkage sign
        If HomoAny AndAlso HomoC Then
            LastCount(1) += 1
            LastCount(0) += 1
        ElseIf HomoAny Then
            LastCount(1) += 1
            LastCount(0) = 0
        Else
            LastCount(1) = 0
            LastCount(0) = 0
        End If
        BlueCount = LastCount(0) : RedCount = LastCount(1)
        ' -3 can never equal a recorded allele, so no unaffected patient is drawn in the common
        ' colour when the affected patients do not share an allele.
        If HomoC Then Common = Status Else Common = -3


        ' The unaffected patients are recorded for display and export only. They never change
        ' HomoC, HomoAny or the run counters.
        For X = 0 To Nos_UnAffected - 1
            If result.Contains(UnAffecteds(X).ToString) Then
                GenotypeStatus = result.Item(UnAffecteds(X).ToString)
                If GenotypeStatus.Y = 0 Then
                    uGenotypes &= ControlChars.Tab & GenotypeStatus.X.ToString
                    UnAffResult(X) = GenotypeStatus.X
                    ExportStrings.Add("1", UnAffecteds(X).ToString)
                Else
                    If GenotypeStatus.X > 0 Then
                        uGenotypes &= ControlChars.Tab & GenotypeStatus.X.ToString & "/" & GenotypeStatus.Y.ToString
                        UnAffResult(X) = -1
                        ExportStrings.Add("3", UnAffecteds(X).ToString)
                    Else
                        uGenotypes &= ControlChars.Tab & "--/--"
                        UnAffResult(X) = -2
                        ExportStrings.Add("4", UnAffecteds(X).ToString)
                    End If
                End If
            Else
                result.Add(xDefault, UnAffecteds(X).ToString)
                uGenotypes &= ControlChars.Tab & "--/--"
                UnAffResult(X) = -2
                ExportStrings.Add("0", UnAffecteds(X).ToString)
            End If
        Next X

        ' The SNP part gets the codes, so markers read as SNP answer for every patient.
        PushStatus(ExportStrings, Array.ConvertAll(Affecteds, Function(i) CInt(ExportStrings(i.ToString))), Array.ConvertAll(UnAffecteds, Function(i) CInt(ExportStrings(i.ToString))), aGenotypes, uGenotypes, HomoC, HomoAny, BlueCount, RedCount)

        Return LastCount
    End Function
    Public Function SetError(ByVal Counts() As Integer) As Integer()
        Return Counts
    End Function
    Public Function Quota(ByVal Info(,) As Integer) As Integer(,)
        Return Info
    End Function
    ''' <summary>
    ''' Writes one tab-separated row: "£", the upper-cased name, an empty field, chromosome, Mb and
    ''' cM, then one genotype per ID in the given order. A homozygote is written as "a/a", and an
    ''' absent patient is written as "-1/-1".
    ''' </summary>
    Public Overrides Function Export(ByVal IDs() As String) As String
        Dim X As Integer, GenotypeStatus As Point, strReturn As String

        strReturn = "£" & Me.MS & ControlChars.Tab & ControlChars.Tab & Chr_Name.ToString & ControlChars.Tab & Mb_Dist.ToString & ControlChars.Tab & cM_Dist.ToString

        For X = 0 To IDs.GetUpperBound(0)
            If result.Contains(IDs(X)) Then
                GenotypeStatus = result.Item(IDs(X))
                If GenotypeStatus.Y = 0 Then
                    strReturn &= ControlChars.Tab & GenotypeStatus.X.ToString & "/" & GenotypeStatus.X.ToString
                ElseIf GenotypeStatus.Y = -1 Then
                    strReturn &= ControlChars.Tab & "-1/-1"
                Else
                    strReturn &= ControlChars.Tab & GenotypeStatus.X.ToString & "/" & GenotypeStatus.Y.ToString
                End If
            Else
                strReturn &= ControlChars.Tab & "-1/-1"
            End If
        Next

        Return strReturn

    End Function
    ''' <summary>
    ''' Only a heterozygote has Y above 0, so a no call or an absent patient both give False.
    ''' </summary>
    Public Function Heterozygous(ByVal PatientID As String) As Boolean
        If result.Contains(PatientID) Then
            If CType(result.Item(PatientID), Point).Y > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Collection.Item throws for an unknown key, so the patient must already be stored. (-1, -1)
    ''' gives True because X is below 1.
    ''' </summary>
    Public Function NoCall(ByVal PatientID As String) As Boolean
        If CType(result.Item(PatientID), Point).X < 1 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Only the collapsed homozygous form has Y = 0, so a no call gives False. An unknown ID
    ''' throws.
    ''' </summary>
    Public Function Homozygous(ByVal PatientID As String) As Boolean
        If CType(result.Item(PatientID), Point).Y = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Each group string lists IDs separated by ":". The method returns False at the first
    ''' heterozygote, so no-call patients count as homozygous here. Every ID must be stored, or Item
    ''' throws.
    ''' </summary>
    Public Function HomozygousGroups(ByVal GroupIDs() As String) As Boolean
        Dim X, Y As Integer, Temp() As String
        For X = 0 To GroupIDs.GetUpperBound(0)
            Temp = GroupIDs(X).Split(":"c)
            For Y = 0 To Temp.GetUpperBound(0)
                If CType(result.Item(Temp(Y)), Point).Y > 0 Then Return False
            Next
        Next

        Return True

    End Function
    Public Function HomozygousIndividuals(ByVal Group As String) As String
        Dim X As String

        ' The first character of Group is dropped before splitting, so the string must be
        ' non-empty. For example, ":4:7:9" with patient 7 heterozygous returns ":4:9", since Y
        ' below 1 covers both homozygotes and no calls. IDs that are not stored are skipped.
        Dim Temp() As String = Group.Substring(1).Split(":"c)

        HomozygousIndividuals = ""

        For Each X In Temp
            If result.Contains(X) Then
                If CType(result.Item(X), Point).Y < 1 Then
                    HomozygousIndividuals &= ":" & X
                End If
            End If
        Next
    End Function

    Public ReadOnly Property HomozygousCommon() As Boolean
        Get
            Return HomoC
        End Get
    End Property
    Public ReadOnly Property CommonRun() As Integer
        Get
            Return BlueCount
        End Get
    End Property
    Public ReadOnly Property HomozygousAny() As Boolean
        Get
            Return HomoAny
        End Get
    End Property
    Public ReadOnly Property HomozygousRun() As Integer
        Get
            Return RedCount
        End Get
    End Property
    Public ReadOnly Property AffectedGenotype() As String
        Get
            Return aGenotypes
        End Get
    End Property
    Public ReadOnly Property UnAffectedGenotype() As String
        Get
            Return uGenotypes
        End Get
    End Property
    ''' <summary>
    ''' Draws one 5-pixel row at intPixel. Affected patients start at x = 20 and each takes Average
    ''' pixels, with a further 20-pixel gap before the unaffected ones. For example, with Average 4
    ''' and three affected patients, they sit at 20, 24 and 28, and the unaffected start at 52.
    ''' Affected homozygotes get the common brush only when HomoC holds. Unaffected homozygotes get
    ''' it when their allele equals Common.
    ''' </summary>
    Public Sub DrawLine(ByVal g As System.Drawing.Graphics, ByVal intPixel As Integer, ByVal Mb As Boolean, ByVal Average As Integer, ByVal bCommon As System.Drawing.Brush, ByVal bRare As System.Drawing.Brush, ByVal bHetero As System.Drawing.Brush, ByVal pNoCall As System.Drawing.Pen, ByVal IncludeNoCall As Boolean)
        Dim i, j, XPos As Integer, bNoCall As New System.Drawing.SolidBrush(pNoCall.Color), intBit As Integer

        XPos = 20

        For i = 0 To AffResult.GetUpperBound(0)
            If HomoC AndAlso AffResult(i) > 1 Then
                g.FillRectangle(bCommon, XPos, intPixel - 0, Average, 5)
            ElseIf HomoAny AndAlso AffResult(i) > 1 Then
                g.FillRectangle(bRare, XPos, intPixel - 0, Average, 5)
            Else
                Select Case AffResult(i)
                    Case Is > 1
                        g.FillRectangle(bRare, XPos, intPixel - 0, Average, 5)
                    Case -1
                        g.FillRectangle(bHetero, XPos, intPixel - 0, Average, 5)
                    Case -2
                        ' No-call patients are drawn only when IncludeNoCall is set, as a thin
                        ' line rather than a filled bar.
                        If IncludeNoCall Then g.DrawLine(pNoCall, XPos, intPixel, XPos + Average, intPixel)
                End Select
            End If
            XPos += Average
        Next

        XPos += 20

        For i = 0 To UnAffResult.GetUpperBound(0)
            Select Case UnAffResult(i)
                Case Is > 1
                    If UnAffResult(i) = Common Then
                        g.FillRectangle(bCommon, XPos, intPixel - 0, Average, 5)
                    Else
                        g.FillRectangle(bRare, XPos, intPixel - 0, Average, 5)
                    End If
                Case -1
                    g.FillRectangle(bHetero, XPos, intPixel - 0, Average, 5)
                Case -2
                    If IncludeNoCall Then g.DrawLine(pNoCall, XPos, intPixel, XPos + Average, intPixel)
            End Select
            XPos += Average
        Next

    End Sub
    ''' <summary>
    ''' Uses the same x layout as DrawLine but fills only heterozygotes, in the 5 pixels just above
    ''' intPixel. It can therefore overlay the DrawLine row without covering it.
    ''' </summary>
    Public Sub DrawHeteroLine(ByVal g As System.Drawing.Graphics, ByVal intPixel As Integer, ByVal Mb As Boolean, ByVal Average As Integer, ByVal bHetero As System.Drawing.Brush)
        Dim i, XPos As Integer

        XPos = 20
        For i = 0 To AffResult.GetUpperBound(0)
            If AffResult(i) = -1 Then
                g.FillRectangle(bHetero, XPos, intPixel - 5, Average, 5)
            End If
            XPos += Average
        Next

        XPos += 20

        For i = 0 To UnAffResult.GetUpperBound(0)
            If UnAffResult(i) = -1 Then g.FillRectangle(bHetero, XPos, intPixel - 5, Average, 5)
            XPos += Average
        Next

    End Sub
    ''' <summary>
    ''' Returns the internal array itself, so any change the caller makes to it alters this marker's
    ''' counts.
    ''' </summary>
    Public ReadOnly Property UnAffectedGenotypeCounts() As Integer()
        Get
            Return UnAffNosGenotype
        End Get
    End Property
    Public ReadOnly Property AffectedGenotypeCounts() As Integer()
        Get
            Return AffNosGenotype
        End Get
    End Property

    ''' <summary>
    ''' Returns "-" for every patient, whatever is stored.
    ''' </summary>
    Public Overrides Function XLS(ByVal PatientID As String) As String

        XLS = "-"

    End Function
    ''' <summary>
    ''' The base class is updated first, then the local fields are parsed one by one. A failed
    ''' conversion is swallowed, so the fields parsed before it keep their new values while the rest
    ''' keep their old ones.
    ''' </summary>
    Public Sub UpdatePlace(ByVal Chromosome As String, ByVal Mb As String, ByVal cM As String)
        Try
            MyBase.UpdatePlace(Chromosome, Mb, cM)
            Chr_Name = CInt(Chromosome)
            Mb_Dist = CInt(Mb)
            cM_Dist = CDbl(cM)
        Catch e As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Gives "a/a" for a homozygote and "a/b" for a heterozygote. Both an absent patient and a
    ''' stored (-1, -1) come out as "--/--".
    ''' </summary>
    Public Function Genotype(ByVal PatientID As String) As String
        Dim GenotypeStatus As Point
        Dim dflt As New System.Drawing.Point
        Genotype = ""

        If result.Contains(PatientID) Then
            GenotypeStatus = result.Item(PatientID)
            If GenotypeStatus.Y = 0 Then
                Genotype = GenotypeStatus.X.ToString & "/" & GenotypeStatus.X.ToString
            Else
                Genotype = GenotypeStatus.X.ToString & "/" & GenotypeStatus.Y.ToString
            End If
        Else
            Genotype = "--/--"
        End If

        If Genotype = "-1/-1" Then Genotype = "--/--"

    End Function
    ''' <summary>
    ''' Reads Affpeople and UnAffPeople, so SetStatus must have run first. The "N" format adds group
    ''' separators and two decimals, so 1234567 shows as "1,234,567.00bp" under a culture that uses
    ''' commas. Genotypes follow in affected-then-unaffected order, each preceded by ", ".
    ''' </summary>
    Public ReadOnly Property Info() As String
        Get
            Dim i As Integer, Text As String, GenotypeStatus As Point
            Dim Summary, TopSummary, Affected, NotAffected As String

            TopSummary = Me.MS & " (" & Mb_Dist.ToString("N") & "bp, " & cM_Dist.ToString & "cM)"
            Affected = ""

            For i = 0 To Affpeople.GetUpperBound(0)
                If result.Contains(Affpeople(i).ToString) Then
                    GenotypeStatus = result.Item(Affpeople(i).ToString)
                    If GenotypeStatus.Y = 0 Then

                        Affected &= ", " & GenotypeStatus.X.ToString & "/" & GenotypeStatus.X.ToString
                    ElseIf GenotypeStatus.X = -1 Then
                        Affected &= ", --/--"
                    Else
                        Affected &= ", " & GenotypeStatus.X.ToString & "/" & GenotypeStatus.Y.ToString
                    End If
                Else
                    Affected &= ", --/--"
                End If
            Next

            NotAffected = ""

            For i = 0 To UnAffPeople.GetUpperBound(0)
                If result.Contains(UnAffPeople(i).ToString) Then
                    GenotypeStatus = result.Item(UnAffPeople(i).ToString)
                    If GenotypeStatus.Y = 0 Then

                        NotAffected &= ", " & GenotypeStatus.X.ToString & "/" & GenotypeStatus.X.ToString
                    ElseIf GenotypeStatus.X = -1 Then
                        NotAffected &= ", --/--"
                    Else
                        NotAffected &= ", " & GenotypeStatus.X.ToString & "/" & GenotypeStatus.Y.ToString
                    End If
                Else
                    NotAffected &= ", --/--"
                End If
            Next

            Info = TopSummary & Affected & NotAffected & "."


        End Get
    End Property
    ''' <summary>
    ''' Replaces the stored point without adjusting the count arrays. The Point must already use the
    ''' stored encoding, with Y = 0 for a homozygote and (-1, -1) for no call, because every reader
    ''' decides the status from Y.
    ''' </summary>
    Public Sub UpdateGenotype(ByVal PatientID As Integer, ByVal Genotype As Point)

        If result.Contains(PatientID.ToString) Then
            result.Remove(PatientID.ToString)
        End If
        result.Add(Genotype, PatientID.ToString)
    End Sub


End Class
