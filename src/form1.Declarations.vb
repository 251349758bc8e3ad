Option Explicit On
Imports DrareDor.MISAVEL.WebControlInWinforms
Imports System.Deployment.Application
Imports ZedGraph
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements DrareDor.MISAVEL.WebControlInWinforms.IMapControlInteractable

#Region "Declarations"

#End Region

End Class
