Partial Public Class frmChromosome
    Inherits System.Windows.Forms.Form

End Class
