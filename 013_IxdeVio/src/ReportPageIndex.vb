''' <summary>
''' One page of a paged Excel report: its first and last rows, and whether rows have reached it
''' (frmReporteMinutaRDS.ExcelReport and ExcelReport move from page to page with it).
''' </summary>
Public Class ReportPageIndex
    Public Property IndiceInicial As Integer
    Public Property IndiceFinal As Integer
    Public Property WasProcessed As Boolean
End Class
