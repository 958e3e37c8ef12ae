Public Class TwoDSort
    Implements IComparer
    ' A class to simple override the comparer method so .Sort() will actually work and
    ' sort the MapMicro/SNPs. This is set to sort by Mb Distance.
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim MicroX As SNP = CType(x, SNP)
        Dim MicroY As SNP = CType(y, SNP)

        ' Only base-pair position is compared, never chromosome. A Nothing entry sorts before
        ' markers at positive positions.
        If MicroX Is Nothing OrElse MicroY Is Nothing Then
            If MicroY IsNot Nothing Then Return -MicroY.Mb_Distance
            If MicroX IsNot Nothing Then Return MicroX.Mb_Distance
            Return 0
        Else
            Return MicroX.Mb_Distance - MicroY.Mb_Distance
        End If
    End Function

End Class
