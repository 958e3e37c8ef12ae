Imports System.math
Imports System.Data.OleDb

Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
