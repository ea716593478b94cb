Imports System.IO
Imports System.Drawing.Printing
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Command.Expediente

''' <summary>
''' Prints the credential chosen in frmEmisionCredencial: shows its holder, the child and the photo
''' (which frmCamara may replace), stores the print with the photo and sends the card to the printer.
''' </summary>
Public Class frmImpresionCredencial

    ''' <summary>
    ''' Public fields are set by the caller before the form loads. Load uses Curp, Folio and
    ''' CveTipoPersona as the credential's key. NSSCvePersonaAutorizada is used only in the log
    ''' description.
    ''' </summary>
    Public Curp As String
    Public CveTipoPersona As Integer
    Public NSSCvePersonaAutorizada As String
    Public Folio As Short
    ''' <summary>
    ''' This is set through setNomPersona and used as the log's user name; if it is never set, the
    ''' log gets Nothing.
    ''' </summary>
    Private nomPersona As String
    ''' <summary>
    ''' This is filled in Load and read only there to fill the labels.
    ''' </summary>
    Private datosCredencial As CredencialExtendedDto

    Public Sub setNomPersona(value As String)
        nomPersona = value
    End Sub

    Private Sub frmImpresionCredencial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim credencialDto As New CredencialDto
        credencialDto.sCURPNino = Curp
        credencialDto.siFolio = Folio
        credencialDto.iCveTipoPersona = CveTipoPersona

        Dim buscarFoto As New ExpBuscarFotoCredencialCmd(credencialDto)
        dc = buscarFoto.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Impresión de Credencial", "- Cargar Credencial :", dc)
            Else
                RedirectToValidationForm("Impresión de Credencial", "- Cargar Credencial :", dc)
            End If
            ' On any error the form closes after the redirect, so it never shows without data.
            Me.Close()
            Exit Sub
        End If

        datosCredencial = buscarFoto.GetResult
        If datosCredencial Is Nothing Then
            MsgBox("No se encontraron los datos de la credencial.", MsgBoxStyle.Information, "Impresión de Credencial")
            Me.Close()
            Exit Sub
        End If

        ' Each part is trimmed and then the whole is trimmed. For example, "ANA ", "LOPEZ" and ""
        ' give "ANA LOPEZ " and then "ANA LOPEZ".
        lblNombre.Text = (datosCredencial.sNombreAsegurado.Trim & " " & datosCredencial.sApellidoPaternoAsegurado.Trim & " " & datosCredencial.sApellidoMaternoAsegurado.Trim).Trim
        lblNino.Text = datosCredencial.sNombreNino
        lblGuarderia.Text = datosCredencial.sNombreGuarderia
        lblDirectora.Text = datosCredencial.sNombreDirectora
        lblFolio.Text = Folio.ToString
        If datosCredencial.btFoto IsNot Nothing AndAlso datosCredencial.btFoto.Length > 0 Then
            ' The bytes are decoded only when the array is non-empty; otherwise the picture box
            ' keeps its current image.
            pbFotoCredencial.Image = New Bitmap(New MemoryStream(datosCredencial.btFoto))
        End If
    End Sub

    Private Sub btnFoto_Click(sender As Object, e As EventArgs) Handles btnFoto.Click
        Dim frm As New frmCamara
        ' frmCamara gets this form as its owner, so a photo it takes lands in pbFotoCredencial
        ' before printing.
        frm.Owner = Me
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The print is stored first (the card can then no longer be printed again, as frmEmisionCredencial
    ''' warns), then the card goes to the printer.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim credencialDto As New CredencialDto
        credencialDto.StartNullDto()
        credencialDto.sCURPNino = Curp
        credencialDto.siFolio = Folio
        credencialDto.iCveTipoPersona = CveTipoPersona
        credencialDto.iCveEstatus = 6
        credencialDto.bPuedeImprimirse = False
        credencialDto.dFechaEmision = Now
        ' Whatever image the picture box holds is saved as JPEG, so a photo replaced through
        ' frmCamara is the one stored. With no image, btFoto is not set here.
        If pbFotoCredencial.Image IsNot Nothing Then
            Dim ms As New MemoryStream
            pbFotoCredencial.Image.Save(ms, Imaging.ImageFormat.Jpeg)
            credencialDto.btFoto = ms.ToArray
        End If

        Dim bitacoraDto As New BitacoraDto
        bitacoraDto.StartNullDto()
        bitacoraDto.sNombreUsuario = nomPersona
        bitacoraDto.sTipo = "ImpresionDeCredencial"
        ' The CURP, person type and authorized-person key are joined with hyphens. For example, a
        ' CURP, type 2 and "123" give "<CURP>-2-123".
        bitacoraDto.sDescripcion = Curp & "-" & CveTipoPersona.ToString & "-" & NSSCvePersonaAutorizada

        Dim guardar As New ExpGuardaImpresionCredencialCmd(credencialDto, bitacoraDto)
        dc = guardar.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Impresión de Credencial", "- Imprimir Credencial :", dc)
            Else
                RedirectToValidationForm("Impresión de Credencial", "- Imprimir Credencial :", dc)
            End If
            ' On any error the form stays open and nothing is printed.
            Exit Sub
        End If

        ' A printer failure only shows its message. The print has already been stored, and the
        ' form closes either way.
        Try
            pdCredencial.Print()
        Catch ex As Exception
            MsgBox("No se pudo imprimir la credencial: " & ex.Message, MsgBoxStyle.Exclamation, "Impresión de Credencial")
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' The photo is drawn at (20,20) at 100 by 110. The five text lines start at x 130 and go down
    ''' from y 20 in steps of 20 (20, 40, 60, 80, 100), using the form's font.
    ''' </summary>
    Private Sub pdCredencial_PrintPage(sender As Object, e As PrintPageEventArgs) Handles pdCredencial.PrintPage
        Dim g As Graphics = e.Graphics
        Dim y As Single = 20
        If pbFotoCredencial.Image IsNot Nothing Then g.DrawImage(pbFotoCredencial.Image, 20, 20, 100, 110)
        For Each linea As String In {lblGuarderia.Text, lblNombre.Text, lblNino.Text, "Folio: " & lblFolio.Text, lblDirectora.Text}
            g.DrawString(linea, Me.Font, Brushes.Black, 130, y)
            y += 20
        Next
        ' Setting this to False ends printing after this single page.
        e.HasMorePages = False
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
