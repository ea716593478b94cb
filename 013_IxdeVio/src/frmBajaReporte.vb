' Builds a report of student withdrawals ("bajas") for a date range and withdrawal type by filling
' an OpenOffice document template. btnImprime_Click checks that a type is chosen, prefers
' OpenOffice over Word depending on what is installed, and shows any exception message.
' ReporteBajas_OO runs BajasReporteBajasCmd and sends any validation results to the error or
' validation forms. Otherwise it writes the header bookmarks and one table row per record. The
' radio handlers clear the opposite option on every change.
#Region " Imports "
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.Bajas
Imports BELDETOR.Dto.Bajas
Imports System.Type
Imports System.Runtime.InteropServices
Imports BELDETOR.Framework.Util
#End Region

Public Class frmBajaReporte

    ''' <summary>
    ''' Returns False unless the table is completely filled. Empty results and validation results
    ''' also leave it False, and errors are rethrown with a Spanish prefix. The caller ignores the
    ''' value.
    ''' </summary>
    Private Function ReporteBajas_OO()
        'Declaracion de variables a utilizar 
        Dim lsFileName As String
        'Variable que permite OLE con Word
        Dim lointContadorAlum As Short
        Dim lointRenglonNum As Integer
        Dim lsFechaReingreso As String
        Dim lodvBajas As New DataView
        Dim alBajas As New ArrayList
        Dim oDoc2 As Object

        ' Inicializo la variable -------
        ReporteBajas_OO = False
        ' ------------------------------
        ' Coteja los radiobutton para saber que opcion montar
        Dim sTipoBaja As String = ""
        Dim sTipoBajaText As String = ""
        ' Type code "01" is sent for definitive withdrawals and "02" for temporary ones. With
        ' neither checked, both strings stay empty, which btnImprime_Click prevents.
        If rbDefinitivo.Checked = True Then
            sTipoBaja = "01"
            sTipoBajaText = "DEFINITIVAS"
        ElseIf rbTemporal.Checked = True Then
            sTipoBaja = "02"
            sTipoBajaText = "TEMPORALES"
        End If

        Dim oBaja As New BajaExtendedDto
        ' Only the date part of each picker is used, so the time of day does not narrow the range.
        oBaja.dFechaInicio = dtFechaInicial.Value.Date
        oBaja.dFechaFin = dtFechaFinal.Value.Date
        oBaja.sCveTipoBaja = sTipoBaja
        oBaja.sCveDelegacion = Constants.gsCveDelegacion
        oBaja.sCveLocalidad = Constants.gsCveLocalidad

        Dim oBajas As New List(Of BajaExtendedDto)
        Dim oBajaAdaptor As New BajasReporteBajasCmd(oBaja)
        ' Any entry in the returned result collection means the query did not produce usable data.
        ' The withdrawal list is read only when that collection is empty.
        g_ResultValidation = oBajaAdaptor.Execute

        'Verificar Bajas
        Dim iTotal As Integer = Me.g_ResultValidation.Count
        If iTotal > 0 Then
            ' Fatal entries go to the error form sorted by severity, and non-fatal ones go to the
            ' validation form. Either way no document is opened and the function returns False.
            If ErrorHandler.HasFatalErrors(Me.g_ResultValidation) Then
                Me.g_ResultValidation.OrderBySeverity()
                Me.RedirectToErrorForm("Reporte de Bajas", "- Reporte Bajas :", Me.g_ResultValidation)
            Else
                Me.RedirectToValidationForm("Reporte de Bajas", "- Reporte Bajas :", Me.g_ResultValidation)
            End If
        Else
            oBajas = oBajaAdaptor.GetResultBajas

            If oBajas.Count = 0 Then ' verifica que existan bajas seleccionadas 
                MsgBox("No existen bajas registradas en el periodo seleccionado.", MsgBoxStyle.Information, "Reporte de Bajas")
                Exit Function
            End If

            Try

                Cursor.Current = Cursors.WaitCursor

                ' The template rptBajas.doc is expected in the application folder given by
                ' gsAppPath.
                lsFileName = Constants.gsAppPath & "rptBajas.doc"

                'Starting all OOO() functions with oDoc we indicate it's an OOo Document 
                oDoc2 = OOoTools.OpenDocumentOpenOffice(lsFileName)

                '****************************** POSICIONA BOOKMARKS *****************************************
                oDoc2.getBookmarks.getByName("TipoBaja").getAnchor.String = sTipoBajaText
                oDoc2.getBookmarks.getByName("Delegacion").getAnchor.String = oBajaAdaptor.GetResultDelegacion
                oDoc2.getBookmarks.getByName("Localidad").getAnchor.String = oBajaAdaptor.GetResultLocalidad
                ' The Guarderia bookmark is the schema key and unit number joined by a hyphen.
                oDoc2.getBookmarks.getByName("Guarderia").getAnchor.String = Constants.gsCveEsquema & "-" & _
                        Constants.gsCveNumeroUnidad
                oDoc2.getBookmarks.getByName("Periodo").getAnchor.String = "del " & dtFechaInicial.Value.Date.ToShortDateString & _
                    " al " & dtFechaFinal.Value.Date.ToShortDateString

                '****************************** POSICIONA DATOS EN LA TABLA *****************************************
                lointRenglonNum = 2
                lointContadorAlum = 0
                Dim lointContador As Integer = 1
                Dim total As Integer = oBajas.Count
                ' The first record reuses the template's row 2, and each later record inserts one
                ' row first. For the third record lointRenglonNum is 4, so insertByIndex(3, 1)
                ' adds the fourth row, A4 to H4 are filled and A4 gets "3".
                While lointContadorAlum < total
                    If lointRenglonNum > 2 Then
                        ' getByIndex(1) is zero-based, so every write in this loop targets the
                        ' second table in the document.
                        oDoc2.getTextTables.getByIndex(1).getRows.insertByIndex(lointRenglonNum - 1, 1)
                    End If
                    oDoc2.getTextTables.getByIndex(1).getCellByName("A" & lointRenglonNum.ToString).String = CStr(lointContador)
                    oDoc2.getTextTables.getByIndex(1).getCellByName("B" & lointRenglonNum.ToString).String = oBajas(lointContadorAlum).sApellidoPaterno _
                        & " " & oBajas(lointContadorAlum).sApellidoMaterno _
                        & " " & oBajas(lointContadorAlum).sNombre
                    oDoc2.getTextTables.getByIndex(1).getCellByName("C" & lointRenglonNum.ToString).String() = oBajas(lointContadorAlum).sCURPNino
                    ' DateTime.MinValue marks a missing date. A missing inscription date leaves
                    ' its cell blank, while a missing re-entry date prints the placeholder "  /  /
                    ' ".
                    If Not (oBajas(lointContadorAlum).dFechaInscripcion = DateTime.MinValue) Then
                        oDoc2.getTextTables.getByIndex(1).getCellByName("D" & lointRenglonNum.ToString).String() = oBajas(lointContadorAlum).dFechaInscripcion
                    Else
                        oDoc2.getTextTables.getByIndex(1).getCellByName("D" & lointRenglonNum.ToString).String() = ""
                    End If
                    oDoc2.getTextTables.getByIndex(1).getCellByName("E" & lointRenglonNum.ToString).String() = oBajas(lointContadorAlum).sDescripcionSala
                    oDoc2.getTextTables.getByIndex(1).getCellByName("F" & lointRenglonNum.ToString).String() = oBajas(lointContadorAlum).dFechaBaja

                    If oBajas(lointContadorAlum).dFechaReingreso = DateTime.MinValue Then
                        lsFechaReingreso = ""
                    Else
                        lsFechaReingreso = Format(oBajas(lointContadorAlum).dFechaReingreso, "dd/mm/yyyy")
                    End If

                    ' lsFechaReingreso is used only to test for a missing date; a present date is
                    ' written from the Date value itself.
                    If lsFechaReingreso = "" Then
                        oDoc2.getTextTables.getByIndex(1).getCellByName("G" & lointRenglonNum.ToString).String() = "  /  /  "
                    Else
                        oDoc2.getTextTables.getByIndex(1).getCellByName("G" & lointRenglonNum.ToString).String() = oBajas(lointContadorAlum).dFechaReingreso
                    End If
                    oDoc2.getTextTables.getByIndex(1).getCellByName("H" & lointRenglonNum.ToString).String() = oBajas(lointContadorAlum).sDescripcionMotivo
                    lointContadorAlum = lointContadorAlum + 1
                    lointRenglonNum = lointRenglonNum + 1
                    lointContador += 1
                End While

                Return True
            Catch ex As Exception
                Throw New Exception("Error al Generar el Reporte de Bajas en OpenOffice. Descripción del Error: " & ex.Message)
            Finally
                ' Runs on success and on failure, so the OpenOffice connection is released and the
                ' wait cursor restored even after an exception.
                OOoTools.DisconnectOpenOffice(False)
                Cursor.Current = Cursors.Default

            End Try
        End If
    End Function

    Private Sub btnImprime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprime.Click

        If rbDefinitivo.Checked = True Or rbTemporal.Checked = True Then
            Try
                ' OpenOffice is tried first. Word, or a .docx association, is used only when
                ' OpenOffice is not detected.
                If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                    ReporteBajas_OO()
                ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteBajas()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, Me.Text)
                    Exit Sub
                End If

            Catch ex As Exception
                ' Exceptions from either report path, including the wrapped OpenOffice error,
                ' surface here as a message box.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Reporte de Bajas")
            End Try
        Else
            MsgBox("Falta seleccionar el tipo de baja", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub rbTemporal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTemporal.CheckedChanged
        ' Any change to rbTemporal, checked or unchecked, sets rbDefinitivo to unchecked; the
        ' paired handler below does the reverse.
        rbDefinitivo.Checked = False
    End Sub

    Private Sub rbDefinitivo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDefinitivo.CheckedChanged
        rbTemporal.Checked = False
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
