''' <summary>
''' Fills the family fields on a new main form, adds the family and saves the project with Save As,
''' then checks that family, disease and phenotype are the file's first three lines, in that order.
''' </summary>
Public Class MainFormTests

    <Fact>
    Public Sub DiseaseFieldsStartTheSavedProject()
        Using d As New Dialogs(), f As New frmMapMaker
            f.Show()
            f.txtFamily.Text = "FAM1"
            f.txtFamilyDisease.Text = "Disease Y"
            f.txtFamilyPhenotype.Text = "Recessive ataxia"
            f.btnAdd.PerformClick()
            Assert.Equal("FAM1", f.txtFamPatID.Text)
            Dim project As String = Path.GetTempFileName()
            FileAccessClass.Answers.Enqueue(project)
            f.miSaveAs.PerformClick()
            Dim lines() As String = File.ReadAllLines(project)
            Assert.Equal({"FAM1", "Disease Y", "Recessive ataxia"}, lines.Take(3).ToArray())
        End Using
    End Sub

End Class
