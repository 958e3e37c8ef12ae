Public Class ChromosomeViewTests

    <Fact>
    Public Sub ViewOpensOnTheSampleProject()
        Using d As New Dialogs(), f As frmMapMaker = OpenProject()
            Dim v As frmChromosome = View(f)
            Assert.True(v.Visible)
            Assert.Single(d.Shown)
        End Using
    End Sub

End Class
