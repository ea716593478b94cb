' Option Compare Text makes string comparisons here case-insensitive. The code is a DataGrid text
' column that treats each cell value as a CURP and runs CtrlPobExisteMenorMesIngresoCmd for it on
' every paint. It shades the cell with a red diagonal gradient and white text when either of the
' command's two lookups returns a non-empty CURP. Command errors send the user once to an error or
' validation form, and the errorReported flag holds that state across cells. Painting happens in
' Finally whatever the outcome, and brushes created here are disposed after the base paint.
Option Compare Text

Imports System.ComponentModel.Design

Imports System.Drawing.Drawing2D
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Biometria
Imports BELDETOR.Dto
Imports BELDETOR.Command.ControlPoblacion

Public Class DataGridColoredTextBoxColumn
    Inherits DataGridTextBoxColumn

    Dim abstract As New AbstractForm
    Private listException As ExceptionList = New ExceptionList
    Private errorReported As Boolean = False

    Protected Overloads Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
        ' The caller's brushes are kept so Finally disposes only brushes made here, never ones the
        ' grid still owns.
        Dim callerBack As System.Drawing.Brush = backBrush
        Dim callerFore As System.Drawing.Brush = foreBrush
        Try
            Dim data As Object = Me.GetColumnValueAtRow(source, rowNum)
            Dim objNinoIngresoRango As SalaNinoDto = New SalaNinoDto
            Dim objNinoIngresado As SalaNinoDto = New SalaNinoDto
            Dim objRango As SalaNinoDto = New SalaNinoDto

            ' CStr on a DBNull cell throws, which lands in Catch, so that cell is painted with the
            ' default brushes.
            objRango.sCURPNino = CStr(data)
            Dim cmd As New CtrlPobExisteMenorMesIngresoCmd(objRango)
            listException = cmd.Execute()

            If listException.Count > 0 Then
                ' Returning still runs Finally, so the cell is drawn unshaded.
                If errorReported Then Return
                errorReported = True

                If ErrorHandler.HasFatalErrors(listException) Then
                    listException.OrderBySeverity()
                    abstract.RedirectToErrorForm("DataGridTextBoxColumn", "- Carga valores menor :", listException)
                    Return
                Else
                    'Un listado de errores de negocio ya que su granularidad
                    'puede variar, en la más simple de una excepcion en la más compleja
                    'de un XML de errores de contrato.
                    abstract.RedirectToValidationForm("DataGridTextBoxColumn", "- Carga valores menor :", listException)
                    Return
                End If
            End If

            errorReported = False
            objNinoIngresoRango = cmd.GetSalasNino13()
            objNinoIngresado = cmd.GetSalasNino

            Dim curpIngresoRango As String = objNinoIngresoRango.sCURPNino
            Dim curpIngresado As String = objNinoIngresado.sCURPNino

            ' An empty CURP becomes Nothing so the IsNothing tests treat empty and missing results
            ' alike.
            If (curpIngresoRango = "") Then
                curpIngresoRango = Nothing
            End If
            If (curpIngresado = "") Then
                curpIngresado = Nothing
            End If

            If Not (data Is Nothing) Then

                If Not IsNothing(curpIngresoRango) Then

                    backBrush = New LinearGradientBrush(bounds, Color.FromArgb(255, 200, 200), Color.FromArgb(128, 20, 20), LinearGradientMode.BackwardDiagonal)
                    foreBrush = New SolidBrush(Color.White)

                End If

                ' This branch applies only when the first did not, so at most one brush pair is
                ' created per call and none is overwritten undisposed.
                If Not IsNothing(curpIngresado) AndAlso IsNothing(curpIngresoRango) Then

                    backBrush = New LinearGradientBrush(bounds, Color.FromArgb(255, 200, 200), Color.FromArgb(128, 20, 20), LinearGradientMode.BackwardDiagonal)
                    foreBrush = New SolidBrush(Color.White)

                End If
            End If


        Catch ex As Exception

        Finally
            MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
            If backBrush IsNot callerBack Then backBrush.Dispose()
            If foreBrush IsNot callerFore Then foreBrush.Dispose()

        End Try

    End Sub

End Class
