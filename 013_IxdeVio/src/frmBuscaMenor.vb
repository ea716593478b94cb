' Lets the user pick an enrolled child and one of that child's authorized persons, then writes a
' credential key into the owner form. On load, the child combo is filled from a status search.
' Each change of child reloads the authorized-person combo from a second command. Aceptar builds
' the key from the child's bound value and the chosen credential's folio. Text comparison makes
' string checks, such as control names, case-insensitive.
Option Compare Text

Imports BELDETOR.Dto.Expediente
Imports System.Windows.Forms
Imports BELDETOR.Command.Utilities
Imports BELDETOR.Command.ControlPoblacion

Public Class frmBuscaMenor
    Inherits AbstractForm

    ''' <summary>
    ''' Same list bound to cbResponsables. Aceptar reads it by the combo's SelectedIndex, so the two
    ''' must stay in step.
    ''' </summary>
    Dim listCredencialesDto As New List(Of CredencialExtendedDto)
    Dim Indice As Integer

    Public Sub CargarNinosCBox()

        Dim ninoDto As New BELDETOR.Dto.NinoDto
        Dim list As New List(Of BELDETOR.Dto.NinoDto)
        ninoDto.siCveEstatus = EEstatus.Inscrito
        Dim buscarNinoCmd As CtrlPobBuscarNinoEstatusCmd = New CtrlPobBuscarNinoEstatusCmd(ninoDto)

        dc = CType(buscarNinoCmd, BELDETOR.Command.AbstractCmd).Execute
        ' A non-empty dc means the command returned messages. Results are read only when dc is
        ' empty.
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                ' Sorted by severity before it is handed to the error form.
                dc.OrderBySeverity()
                RedirectToErrorForm("Búsqueda de Menor", "- Cargar Niños :", dc)
            Else
                RedirectToValidationForm("Búsqueda de Menor", "- Cargar Niños :", dc)
            End If
        Else
            list = buscarNinoCmd.GetResultNino
            ' sCURPNino becomes SelectedValue. CargaAutorizados uses it as the search key, and
            ' Aceptar uses it as the key prefix.
            cbNinos.ValueMember = "sCURPNino"
            cbNinos.DisplayMember = "sNombre"
            ' Binding the list can raise SelectedIndexChanged, which loads the authorized persons
            ' for the first child.
            cbNinos.DataSource = list
        End If


    End Sub

    Public Sub CargaAutorizados()

        Dim credencialDto As New BELDETOR.Dto.CredencialDto
        credencialDto.sCURPNino = cbNinos.SelectedValue
        Dim buscarAutorizadosCmd As CtrlPobBuscarAutorizadosCmd = New CtrlPobBuscarAutorizadosCmd(credencialDto)

        dc = CType(buscarAutorizadosCmd, BELDETOR.Command.AbstractCmd).Execute
        If dc.Count > 0 Then
            ' On messages, the list and combo are cleared. This keeps the previous child's
            ' responsibles from being accepted: Aceptar then finds no selected item.
            listCredencialesDto = New List(Of CredencialExtendedDto)
            cbResponsables.DataSource = Nothing
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Búsqueda de Menor", "- Cargar Niños :", dc)
            Else
                RedirectToValidationForm("Búsqueda de Menor", "- Cargar Niños :", dc)
            End If
        Else
            listCredencialesDto = buscarAutorizadosCmd.GetResultCredenciales
            cbResponsables.ValueMember = "sCvePersonaAutorizada"
            cbResponsables.DisplayMember = "sNombreAsegurado"
            cbResponsables.DataSource = listCredencialesDto
        End If


    End Sub

    Private Sub frmBuscaMenor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarNinosCBox()
    End Sub

    Private Sub cbNinos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbNinos.SelectedIndexChanged
        CargaAutorizados()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        'Evento donde se obtienen los datos para pasarlos a la ventana de Control de Población
        If IsNothing(cbResponsables.SelectedItem) Then
            MsgBox("No se puede tomar asistencia puede que el niño no tenga asignada a una persona autorizada o que la(s) persona(s) autorizada(s) no cuenten con credenciales activas", MsgBoxStyle.Critical, "Aviso")
            Exit Sub
        End If
        Indice = cbResponsables.SelectedIndex
        Dim folio As Integer = listCredencialesDto(Indice).siFolio
        ' The "00#" format pads the folio to at least three digits. For example, folio 7 gives
        ' "007", 123 stays "123", and 1234 gives "1234".
        Dim strFolio As String = cbNinos.SelectedValue & folio.ToString("00#")
        Dim ctrlPadre As New System.Windows.Forms.Control
        Dim hijo As New System.Windows.Forms.Control
        Dim ban As Boolean = False
        ' Searches the owner's top-level controls, and one level inside controls that hold more
        ' than one child. The first control named txtCveCredencial gets the key and ends both
        ' loops.
        For Each ctrlPadre In Owner.Controls
            If ctrlPadre.Controls.Count > 1 Then
                For Each hijo In ctrlPadre.Controls
                    If hijo.Name = "txtCveCredencial" Then
                        hijo.Text = strFolio
                        ban = True
                        Exit For
                    End If
                Next
                If ban = True Then
                    Exit For
                End If
            End If
            If ctrlPadre.Name = "txtCveCredencial" Then
                ctrlPadre.Text = strFolio
                Exit For
            End If
        Next ctrlPadre

        Me.Close()

    End Sub

    

    ''' <summary>
    ''' Closes without writing anything to the owner.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub


End Class
