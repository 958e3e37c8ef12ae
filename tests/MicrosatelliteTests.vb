''' <summary>
''' Tests that microsatellite markers and their genotypes survive Save as and Open, and that the
''' homozygous-region view accepts a microsatellite. AddMarker adds a marker and a call for each of
''' patients 1 to 4, and Calls reads the shown genotypes back in the same patient order. Both work
''' by setting the main form's combos and text boxes, so they depend on the form's selection events.
''' </summary>
Public Class MicrosatelliteTests

    ''' <summary>Microsatellites tab: adds a marker on the chromosome at combo index c, then a call for patients 1 to 4.</summary>
    Private Sub AddMarker(ByVal f As frmMapMaker, ByVal c As Integer, ByVal name As String, ByVal calls() As String)
        f.cboChromo.SelectedIndex = c
        f.cboMicro.Text = name
        ' 1500000 is the position that the first test's mouse move aims at.
        f.txtMB.Text = "1500000"
        Press(f.btnMicroAdd)
        ' The genotype section has its own chromosome and marker selectors, so the new marker must
        ' be chosen there before calls are entered.
        f.cboChromoADD.SelectedIndex = c
        f.cboMicroADD.SelectedItem = name
        For i As Integer = 0 To 3
            f.cboPatMicro.SelectedItem = (i + 1).ToString
            f.txtGenotype.Text = calls(i)
            Press(f.btnAddgenotype)
        Next
    End Sub

    ''' <summary>The genotypes the tab shows for patients 1 to 4.</summary>
    Private Function Calls(ByVal f As frmMapMaker, ByVal c As Integer, ByVal name As String) As String
        f.cboChromoADD.SelectedIndex = c
        f.cboMicroADD.SelectedItem = name
        ' Each call is prefixed with a space, so the result begins with a space, as in " 12/14
        ' 12/12 --/-- 12/12".
        Calls = ""
        For i As Integer = 1 To 4
            f.cboPatMicro.SelectedItem = i.ToString
            Calls &= " " & f.txtGenotype.Text
        Next
    End Function

    <Fact>
    Public Sub SaveAndOpenKeepMicrosatelliteGenotypes()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(), g As New frmMapMaker
            AddMarker(f, 0, "D1S100", {"12/14", "12", "--/--", "12/12"})
            AddMarker(f, 22, "DXS10", {"7", "7/9", "8/8", "--/--"})
            Dim project As String = Path.GetTempFileName()
            FileAccessClass.Answers.Enqueue(project)
            f.miSaveAs.PerformClick()
            g.Show()
            FileAccessClass.Answers.Enqueue(project)
            g.miOpen.PerformClick()
            ' A single allele such as "12" reads back as the homozygote "12/12".
            Assert.Equal(" 12/14 12/12 --/-- 12/12", Calls(g, 0, "D1S100"))
            Assert.Equal(" 7/7 7/9 8/8 --/--", Calls(g, 22, "DXS10"))
            Assert.DoesNotContain("Could not update the patients genotype.", d.Shown)
            ' The missing call, saved as "-1/-1", opens as missing, not as a homozygote of -1.
            Dim v As frmChromosome = View(g)
            ' The Y coordinate scales the marker's position by the image height over 20500000, so
            ' the pointer lands on the marker's row.
            Raise(v.p1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 30, CInt(1500000.0 * v.p1.Image.Height / 20500000), 0))
            Assert.EndsWith("cM), --/--, 12/12, 12/14, 12/12.", v.ttChromosome.GetToolTip(v.p1))
        End Using
    End Sub

    <Fact>
    Public Sub HomozygousRunViewTakesAMicrosatellite()
        Dim drawn As Boolean
        ' miProb shows Stats modally, so the timer checks its title and picture and then closes it
        ' to let the click return.
        Using d As New Dialogs(), f As frmMapMaker = OpenProject(), t As Timer = WhenShown(Of Stats)(Sub(s)
                                                                                                       drawn = s.Text = "Homozygous regions on 1" AndAlso s.picUnaffected.Image IsNot Nothing
                                                                                                       s.Close()
                                                                                                   End Sub)
            AddMarker(f, 0, "D1S100", {"12/14", "12", "12", "--/--"})
            View(f).miProb.PerformClick()
            Assert.True(drawn)
        End Using
    End Sub

End Class
