''' <summary>
''' Text column of the DataGrid table styles (frmNuevoCambioSala, frmEvaluacionesEmpalmadas); the
''' number given is the column's index in its style.
''' </summary>
Public Class DataGridEnableTextBoxColumn
    Inherits DataGridTextBoxColumn

    Private _col As Integer

    Public Sub New(ByVal column As Integer)
        MyBase.New()
        _col = column
    End Sub
End Class
