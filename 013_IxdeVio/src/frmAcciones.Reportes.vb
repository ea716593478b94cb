Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.Inscripcion

''' <summary>
''' The request's printouts: the enrolment requirements (btnNSolicitudInsc) and the admission
''' medical-exam format (btnNFormatoExamenMedico), on OpenOffice (…_OO) or on Word, filling the
''' templates' bookmarks.
''' </summary>
Partial Public Class frmAcciones

    ''' <summary>
    ''' The values of the requirements sheet, by bookmark, from the request on screen.
    ''' </summary>
    Private Function DatosRequisitos() As Dictionary(Of String, String)
        ' Fills the requirements sheet from the text boxes on screen and the unit constants, with
        ' no command call; each key must match a bookmark in rptRequisitos.doc.
        Dim datos As New Dictionary(Of String, String)
        ' The unit label is scheme key, dash, unit number, space, description: for example "A",
        ' "12" and "Centro" give "A-12 Centro".
        datos.Add("Guarderia", BELDETOR.Framework.Util.Constants.gsCveEsquema & "-" & BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad & " " & BELDETOR.Framework.Util.Constants.gsDescUnidad)
        datos.Add("Folio", txtFolio.Text)
        ' Name parts are joined with single spaces, so an empty middle part leaves two adjacent
        ' spaces.
        datos.Add("NombreNino", txtNNombre.Text & " " & txtNApellidoPaterno.Text & " " & txtNApellidoMaterno.Text)
        datos.Add("CURPNino", txtNCURP.Text)
        datos.Add("NombreAsegurado", txtANombre.Text & " " & txtAApellidoPaterno.Text & " " & txtAApellidoMaterno.Text)
        datos.Add("NSS", txtANSS.Text)
        ' Prints today's date at the moment of printing, in the current culture's short date
        ' format.
        datos.Add("Fecha", Date.Now.ToShortDateString)
        Return datos
    End Function

    ''' <summary>
    ''' The values of the exam format, by bookmark, from the child's header (usp_ReadNinoUni).
    ''' Nothing when the command reports errors (they are shown).
    ''' </summary>
    Private Function DatosExamenMedico() As Dictionary(Of String, String)
        Dim examen As New ExamenMedicoDto
        examen.sCURPNino = txtNCURP.Text
        Dim cmd As New InscripcionFormatoExamenMedicoCmd(examen)
        ' The result goes into the form's shared dc field, which the error and validation forms
        ' then receive.
        dc = cmd.Execute()
        ' Any returned message, fatal or not, stops the printout; only fatal ones are sorted by
        ' severity before going to the error form.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Formato Examen Médico :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Formato Examen Médico :", dc)
            End If
            Return Nothing
        End If
        ' Reached only when the command returned no messages.
        Dim nino As NinoExtendedDto = cmd.GetResultNino()
        Dim datos As New Dictionary(Of String, String)
        datos.Add("Guarderia", BELDETOR.Framework.Util.Constants.gsCveEsquema & "-" & BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad & " " & BELDETOR.Framework.Util.Constants.gsDescUnidad)
        datos.Add("Directora", nino.sDirectoraN)
        datos.Add("UnidadMedica", nino.sCveUnidadMedica & " " & nino.sNombreumN)
        datos.Add("NombreAsegurado", nino.sNombre & " " & nino.sApellidoPaterno & " " & nino.sApellidoMaterno)
        datos.Add("NSS", nino.sNSS)
        datos.Add("NombreNino", nino.sNombreN & " " & nino.sApellidoPaternoN & " " & nino.sApellidoMaternoN)
        datos.Add("CURPNino", nino.sCURPNino)
        datos.Add("FechaNacimiento", nino.dFechaNacimientoN.ToShortDateString)
        datos.Add("Genero", nino.sGeneroN)
        Return datos
    End Function

    Private Sub LlenaMarcadores_OO(ByVal plantilla As String, ByVal datos As Dictionary(Of String, String))
        ' The template path is gsAppPath and the file name concatenated directly, so gsAppPath
        ' must already end with a path separator.
        Dim oDoc As Object = OOoTools.OpenDocumentOpenOffice(BELDETOR.Framework.Util.Constants.gsAppPath & plantilla)
        For Each dato As KeyValuePair(Of String, String) In datos
            ' Each dictionary key is looked up by name in the document's bookmarks, and the
            ' bookmark anchor's text is replaced with the value.
            oDoc.getBookmarks.getByName(dato.Key).getAnchor.String = dato.Value
        Next
    End Sub

    Private Sub LlenaMarcadores(ByVal plantilla As String, ByVal datos As Dictionary(Of String, String))
        Dim wdApp As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(BELDETOR.Framework.Util.Constants.gsAppPath & plantilla)
        ' Bookmarks are filled in document 1 of the returned Word instance.
        Dim wdDoc As Microsoft.Office.Interop.Word.Document = wdApp.Documents.Item(1)
        For Each dato As KeyValuePair(Of String, String) In datos
            wdDoc.Bookmarks.Item(dato.Key).Range.Text = dato.Value
        Next
        ' Word is shown only after every bookmark has been written.
        wdApp.Visible = True
    End Sub

    Private Sub ReporteRequisitos_OO()
        LlenaMarcadores_OO("rptRequisitos.doc", DatosRequisitos())
    End Sub

    Private Sub ReporteRequisitos()
        LlenaMarcadores("rptRequisitos.doc", DatosRequisitos())
    End Sub

    Private Sub ReporteExamenMedico_OO()
        Dim datos As Dictionary(Of String, String) = DatosExamenMedico()
        ' Nothing from DatosExamenMedico means the messages were already shown, so no document is
        ' opened.
        If datos IsNot Nothing Then LlenaMarcadores_OO("rptFormatoExamenMedico.doc", datos)
    End Sub

    Private Sub FormatoExamenMedico()
        Dim datos As Dictionary(Of String, String) = DatosExamenMedico()
        ' Same guard as the OpenOffice version, so a failed lookup never opens the Word template.
        If datos IsNot Nothing Then LlenaMarcadores("rptFormatoExamenMedico.doc", datos)
    End Sub

End Class
