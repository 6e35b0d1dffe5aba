Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Public Class Calculator
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
End Class
