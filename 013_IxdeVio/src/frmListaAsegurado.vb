' Lists insured people (titled tutors in the messages) in a grid, filtered by the NSS and name
' text boxes, and prints the loaded list into a document template. The filter DTO is reset on load
' and updated by each text box, and every change re-runs the search command through
' CargarAsegurados. The last successful result is kept in listAsegurados, which both the grid and
' the report read, so printing always uses the most recent successful search.
Option Compare Text

Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports BELDETOR.Biometria
Imports BELDETOR.Dto.WebServices

Public Class frmListaAsegurado

    ''' <summary>
    ''' Holds the search criteria shared by both text-box handlers, so a search combines the current
    ''' NSS and name values.
    ''' </summary>
    Dim dtoAsegurado As New AseguradoDto
    ''' <summary>
    ''' Replaced only when a search returns no messages; after a failed search it keeps the previous
    ''' rows for the report.
    ''' </summary>
    Dim listAsegurados As New List(Of AseguradoExtendedDto)

    Private Sub frmListaAsegurado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtoAsegurado.StartNullDto()
        CargarAsegurados(dtoAsegurado)
    End Sub

    ''' <summary>
    ''' A non-empty message collection from the command is treated as failure: fatal messages are
    ''' sorted by severity and sent to the error form, others to the validation form, and the grid
    ''' is left unchanged.
    ''' </summary>
    Private Sub CargarAsegurados(ByVal dto As AseguradoDto)

        Dim oExpBuscarAseguradosCmd As New ExpBuscarAseguradosCmd(dto)
        MyBase.dc = oExpBuscarAseguradosCmd.Execute

        If (MyBase.dc.Count > 0) Then
            If ErrorHandler.HasFatalErrors(MyBase.dc) Then
                MyBase.dc.OrderBySeverity()
                RedirectToErrorForm("Lista de Tutores", "- Cargar Tutores :", dc)
            Else
                RedirectToValidationForm("Lista de Tutores", "- Cargar Tutores :", dc)
            End If
        Else

            ' Turning off auto-generation keeps only the designer's columns, which are then bound
            ' by index, so at least nine columns must exist in this order.
            dgvAsegurados.AutoGenerateColumns = False
            listAsegurados = oExpBuscarAseguradosCmd.GetResultAseguardos()
            ' Converting to a DataTable lets each grid column bind by a name that matches a DTO
            ' property.
            Dim dt As System.Data.DataTable = ListToTable(Of BELDETOR.Dto.WebServices.AseguradoExtendedDto).ListToDatatable(listAsegurados)


            dgvAsegurados.Columns(0).DataPropertyName = "sCURP"
            dgvAsegurados.Columns(1).DataPropertyName = "sApellidoPaterno"
            dgvAsegurados.Columns(2).DataPropertyName = "sApellidoMaterno"
            dgvAsegurados.Columns(3).DataPropertyName = "sNombre"
            dgvAsegurados.Columns(4).DataPropertyName = "sTelefono"
            dgvAsegurados.Columns(5).DataPropertyName = "sDomicilio"
            dgvAsegurados.Columns(6).DataPropertyName = "sCodigoPostal"
            dgvAsegurados.Columns(7).DataPropertyName = "sDescMunicipio"
            dgvAsegurados.Columns(8).DataPropertyName = "sDescEntidadFederativa"
            dgvAsegurados.DataSource = dt

            dgvAsegurados.Refresh()
        End If

    End Sub

    Private Sub txtNSS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNSS.TextChanged

        ' Under Option Compare Text this equality ignores case, so changing only letter case does
        ' not trigger a new search.
        If (Not txtNSS.Text.ToLower = dtoAsegurado.sNSS) Then
            ' An empty box stores Nothing instead of an empty string in the criterion.
            dtoAsegurado.sNSS = IIf(txtNSS.Text = "", Nothing, txtNSS.Text)
            CargarAsegurados(dtoAsegurado)
        End If

    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged

        If (Not txtNombre.Text.ToLower = dtoAsegurado.sNombre) Then
            dtoAsegurado.sNombre = IIf(txtNombre.Text = "", Nothing, txtNombre.Text)
            CargarAsegurados(dtoAsegurado)
        End If

    End Sub

    Private Sub btnImprime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprime.Click
        Try
            ' The first check wins, so when both applications are detected the template-based
            ' report is used; exceptions from either report end in the message box below.
            If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                'METODO PARA GENERAR EL REPORTE USANDO A OPEN OFFICE
                ReporteAsegurados_OO()
            ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                'METODO PARA GENERAR EL REPORTE USANDO A MICROSOFT WORD
                ReporteAsegurados()
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, Me.Text)
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Critical, "Listado de Tutores")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after every row is written; an empty list returns False, and errors are
    ''' rethrown with a prefixed message.
    ''' </summary>
    Private Function ReporteAsegurados_OO() As Boolean
        Dim sRutaTemplate As String
        Dim listAses As New ArrayList
        ReporteAsegurados_OO = False
        Try
            'Cambia el Mouse
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Exit Function still runs the Finally block, so the cursor is restored and the
            ' disconnect call runs even here.
            If listAsegurados.Count = 0 Then
                MsgBox("No hay información de Tutores", MsgBoxStyle.Information, "Lista de Tutores")
                Exit Function
            End If

            sRutaTemplate = gsAppPath & "rptListadoAsegurados.doc"

            Dim oDoc As Object
            oDoc = OOoTools.OpenDocumentOpenOffice(sRutaTemplate)

            oDoc.getBookmarks.getByName("Delegacion").getAnchor.String = gsDescDelegacion
            oDoc.getBookmarks.getByName("Localidad").getAnchor.String = gsDescLocalidad
            ' The third header combines scheme key, unit number and unit description, for example
            ' "A" & "12" & " " & description.
            oDoc.getBookmarks.getByName("Guarderia").getAnchor.String = gsCveEsquema & gsCveNumeroUnidad & " " & gsDescUnidad

            'Llena la tabla con las afiliaciones
            Dim nRow As Integer = 2
            Dim s As Short
            ' Row 1 of the second text table holds headers and the template supplies one data row,
            ' A2.
            For s = 0 To listAsegurados.Count - 1
                ' Later records need a new row: for the second record nRow is 3, so a row is
                ' inserted at zero-based index 2, creating row A3 just below the previous one.
                If nRow > 2 Then
                    oDoc.getTextTables.getByIndex(1).getRows.insertByIndex(nRow - 1, 1)
                End If

                ' Column A gets the 1-based ordinal; the other cells are trimmed, so a Nothing
                ' field raises an exception that the Catch below wraps.
                oDoc.getTextTables.getByIndex(1).getCellByName("A" & nRow.ToString).String = s + 1
                oDoc.getTextTables.getByIndex(1).getCellByName("B" & nRow.ToString).String = DirectCast(listAsegurados(s), AseguradoDto).sNSS
                oDoc.getTextTables.getByIndex(1).getCellByName("C" & nRow.ToString).String = DirectCast(listAsegurados(s), AseguradoDto).sCURP
                oDoc.getTextTables.getByIndex(1).getCellByName("D" & nRow.ToString).String = DirectCast(listAsegurados(s), AseguradoDto).sApellidoPaterno.Trim + " " + DirectCast(listAsegurados(s), AseguradoDto).sApellidoMaterno.Trim + " " + DirectCast(listAsegurados(s), AseguradoDto).sNombre.Trim
                oDoc.getTextTables.getByIndex(1).getCellByName("E" & nRow.ToString).String = listAsegurados(s).sDomicilio.Trim
                oDoc.getTextTables.getByIndex(1).getCellByName("F" & nRow.ToString).String = DirectCast(listAsegurados(s), AseguradoDto).sCodigoPostal.Trim
                oDoc.getTextTables.getByIndex(1).getCellByName("G" & nRow.ToString).String = DirectCast(listAsegurados(s), AseguradoDto).sTelefono.Trim
                oDoc.getTextTables.getByIndex(1).getCellByName("H" & nRow.ToString).String = listAsegurados(s).sDescEntidadFederativa.Trim
                oDoc.getTextTables.getByIndex(1).getCellByName("I" & nRow.ToString).String = listAsegurados(s).sDescMunicipio.Trim
                oDoc.getTextTables.getByIndex(1).getCellByName("J" & nRow.ToString).String = listAsegurados(s).sNinosDependientes.Trim

                nRow += 1
            Next

            ReporteAsegurados_OO = True
        Catch exc As Exception
            ' The wrapped message is what btnImprime_Click shows to the user.
            Throw New Exception("Error al Generar el Reporte de Listado de Tutores en OpenOffice. Descripción del Error: " & exc.Message)
        Finally
            ' Runs on success, early exit and failure alike, always passing False.
            OOoTools.DisconnectOpenOffice(False)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub


End Class
