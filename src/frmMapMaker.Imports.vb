Option Strict Off
Option Explicit On 
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System
Partial Public Class frmMapMaker
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

End Class
