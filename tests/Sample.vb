''' <summary>
''' A small project for the tests: two affected and two unaffected patients with SNP genotypes
''' on chromosomes 1, 2 and X, where the affected share a homozygous run from marker 10 to 29.
''' </summary>
Public Module Sample

    ''' <param name="MbOnly3">Adds chromosome 3 as chromosome 1 but without cM positions.</param>
    Public Function ProjectFile(Optional ByVal MbOnly3 As Boolean = False) As String
        Dim sb As New Text.StringBuilder
        sb.AppendLine("FAM1" & vbLf & "Disease Y" & vbLf & "Recessive ataxia")
        sb.AppendLine("@1" & vbTab & "0" & vbTab & "0" & vbTab & "Male" & vbTab & "Adam" & vbTab & "Smith" & vbTab & "False" & vbTab & "p1.xls" & vbTab)
        sb.AppendLine("@2" & vbTab & "0" & vbTab & "0" & vbTab & "Female" & vbTab & "Eve" & vbTab & "Smith" & vbTab & "False" & vbTab & "p2.xls" & vbTab)
        sb.AppendLine("@3" & vbTab & "1" & vbTab & "2" & vbTab & "Male" & vbTab & "Cain" & vbTab & "Smith" & vbTab & "True" & vbTab & "p3.xls" & vbTab)
        sb.AppendLine("@4" & vbTab & "1" & vbTab & "2" & vbTab & "Female" & vbTab & "Ada" & vbTab & "Smith" & vbTab & "True" & vbTab & "p4.xls" & vbTab)
        sb.AppendLine("~1" & vbTab & "2" & vbTab & "3" & vbTab & "4")
        For Each c As Integer In If(MbOnly3, {1, 2, 3, 23}, {1, 2, 23})
            For i As Integer = 0 To 39
                Dim run As Boolean = i >= 10 And i < 30
                Dim aff As String = If(run, "1", If(i Mod 2 = 0, "3", "2"))
                sb.AppendLine(String.Join(vbTab, "#RS" & (c * 100 + i), "SNP_A-" & (c * 100 + i), c, 1000000 + i * 500000, If(c = 3, 0, i * 0.5).ToString(Globalization.CultureInfo.InvariantCulture), If(i Mod 2 = 0, "3", "1"), If(i = 5, "4", "3"), aff, aff))
            Next
        Next
        Dim name As String = Path.GetTempFileName()
        File.WriteAllText(name, sb.ToString.Replace(vbCrLf, vbLf))
        Return name
    End Function

    ''' <summary>Shows the main form and opens the sample project through File > Open project.</summary>
    Public Function OpenProject(Optional ByVal MbOnly3 As Boolean = False) As frmMapMaker
        Dim f As New frmMapMaker
        f.Show()
        FileAccessClass.Answers.Enqueue(ProjectFile(MbOnly3))
        f.miOpen.PerformClick()
        Return f
    End Function

    ''' <summary>Brings the control's tab to the front, as a user would, and clicks it.</summary>
    Public Sub Press(ByVal b As Button)
        Dim c As Control = b.Parent
        While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        End While
        b.PerformClick()
    End Sub

    ''' <summary>SNP view tab > View: the chromosome view the main form opens.</summary>
    Public Function View(ByVal f As frmMapMaker) As frmChromosome
        Press(f.btnShowChromo)
        Return Application.OpenForms.OfType(Of frmChromosome)().Last()
    End Function

    ''' <summary>Acts once on the modal form of type T when it shows, from a timer.</summary>
    Public Function WhenShown(Of T As Form)(ByVal Act As Action(Of T)) As Timer
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim fm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                If fm IsNot Nothing AndAlso fm.Visible Then tm.Stop() : Act(fm)
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>Raises a control's event as a user would, through its On method (OnMouseDown, OnKeyDown).</summary>
    Public Sub Raise(ByVal c As Control, ByVal OnEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(OnEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

End Module
