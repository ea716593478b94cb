' Lists the people authorized to act for one minor and lets the user add, modify or remove them,
' with a limit of three checked before adding. The caller must fill the public fields before
' showing the form, because Load copies the name and CURP into the labels and queries the list by
' that CURP. Every query runs ExpCargaPersonaAutorizadaCmd on the shared valores DTO. If dc holds
' any message, the user is sent to the error form when a message is fatal and to the validation
' form otherwise; only an empty dc lets the result reach the grid. Adding and modifying open
' frmAutorizadosParentesco as a modal dialog, and the grid is reloaded after it closes. Option
' Compare Text makes the string comparisons in this file, including the relationship-code Select
' Case, compare as text and ignore case.
Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Expediente

Public Class frmListaAutorizadosMenor

    ''' <summary>
    ''' Set by the opener before the form loads. The CURP keys every query and every delete, and the
    ''' name is shown in a label and used in the delete prompt.
    ''' </summary>
    Public sCURPMenor As String
    Public sNombreMenor As String
    ''' <summary>
    ''' Relationship code of the minor's selected relative. Rows with this code are skipped when
    ''' choosing the relationship passed to the dialog, and the code is forwarded to the dialog
    ''' unchanged.
    ''' </summary>
    Public sParentescoNinoSeleccionado As String

    ''' <summary>
    ''' Holds the last list loaded from the command. ModificarPersona checks only its count and does
    ''' not reload it first, so it reflects the most recent load, add or delete.
    ''' </summary>
    Dim listPersonaAutorizadaExtendedDto As List(Of PersonaAutorizadaExtendedDto) = New List(Of PersonaAutorizadaExtendedDto)()
    ''' <summary>
    ''' Query parameters shared by every load. Each method sets sCURP again before executing, and
    ''' this same instance is handed to every load command it builds.
    ''' </summary>
    Dim valores As New PersonaAutorizadaDto
    Private Sub frmListaAutorizadosMenor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblNombre.Text = sNombreMenor
        lblCURP.Text = sCURPMenor

        CargaDatosInicio()

    End Sub

    ''' <summary>
    ''' Fetches the list and binds it through a DataTable built by ListToTable. Unlike the add and
    ''' delete paths, it only disables Modificar and Eliminar on an empty result and never
    ''' re-enables them, so after a modify that leaves rows the buttons keep their previous state.
    ''' </summary>
    Private Sub CargaDatosInicio()

        valores.sCURP = sCURPMenor

        Dim menorescmd As New ExpCargaPersonaAutorizadaCmd(valores)
        dc = menorescmd.Execute()
        ' A non-empty dc means the command reported messages. The grid is then left untouched and
        ' GetResult is not read.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
            Else
                RedirectToValidationForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
            End If
        Else

            listPersonaAutorizadaExtendedDto = menorescmd.GetResult()

            Dim dt As DataTable = ListToTable(Of PersonaAutorizadaExtendedDto).ListToDatatable(listPersonaAutorizadaExtendedDto)

            ' AutoGenerateColumns is False, so the five designer columns are bound by index in
            ' their designer order, before the data source (Mono binds a column only when the
            ' source is set). Column 4 is hidden and holds the relationship code that the add and
            ' modify loops read.
            dgAutorizados.Columns(0).DataPropertyName = "sCvePersonaAutorizada"
            dgAutorizados.Columns(1).DataPropertyName = "sNombre"
            dgAutorizados.Columns(2).DataPropertyName = "sDomicilio"
            dgAutorizados.Columns(3).DataPropertyName = "sParentesco"
            dgAutorizados.Columns(4).DataPropertyName = "sCveParentesco"
            dgAutorizados.DataSource = dt
            dgAutorizados.Refresh()

            If dgAutorizados.RowCount <= 0 Then
                btnModificar.Enabled = False
                btnEliminar.Enabled = False
            End If

        End If

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-reads the list from the service rather than counting grid rows, so the limit counts what
    ''' is stored. For example, with 2 stored the dialog opens; with 3 the information message is
    ''' shown instead.
    ''' </summary>
    Private Sub AgregarPersona()

        valores.sCURP = sCURPMenor

        Dim menorescmd As New ExpCargaPersonaAutorizadaCmd(valores)
        dc = menorescmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
            Else
                RedirectToValidationForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
            End If
        Else
            listPersonaAutorizadaExtendedDto = menorescmd.GetResult()

            '-- Se revisa la cantidad de autorizados actuales (Máximo 3)
            If listPersonaAutorizadaExtendedDto.Count < 3 Then
                Dim frmP As New frmAutorizadosParentesco
                frmP.sCURPMenor = sCURPMenor

                '-- Se revisan los parentescos existentes 
                For i As Integer = 0 To dgAutorizados.RowCount - 1
                    Select Case dgAutorizados(4, i).Value
                        Case sParentescoNinoSeleccionado
                            Continue For
                        Case "01"
                            frmP.sParentesco = dgAutorizados(4, i).Value
                            Exit For
                        Case "02"
                            frmP.sParentesco = dgAutorizados(4, i).Value
                            Exit For
                    End Select
                Next
                frmP.sParentescoNinoSeleccionado = sParentescoNinoSeleccionado
                frmP.ShowDialog()


                valores.sCURP = sCURPMenor
                ' The same command object and valores instance are executed again once the dialog
                ' closes. This lets the grid show the stored list whatever the dialog did.
                dc = menorescmd.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
                    Else
                        RedirectToValidationForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
                    End If
                Else
                    listPersonaAutorizadaExtendedDto = menorescmd.GetResult()

                    dgAutorizados.Columns(0).DataPropertyName = "sCvePersonaAutorizada"
                    dgAutorizados.Columns(1).DataPropertyName = "sNombre"
                    dgAutorizados.Columns(2).DataPropertyName = "sDomicilio"
                    dgAutorizados.Columns(3).DataPropertyName = "sParentesco"
                    dgAutorizados.Columns(4).DataPropertyName = "sCveParentesco"
                    ' Here the list itself is the data source, not a DataTable as in
                    ' CargaDatosInicio. The column mappings are set again just before it.
                    dgAutorizados.DataSource = listPersonaAutorizadaExtendedDto
                    dgAutorizados.Refresh()

                    ' The buttons are set both ways here, so a list that grows from empty
                    ' re-enables them.
                    If dgAutorizados.RowCount <= 0 Then
                        btnModificar.Enabled = False
                        btnEliminar.Enabled = False
                    Else
                        btnModificar.Enabled = True
                        btnEliminar.Enabled = True
                    End If
                End If
            Else
                MsgBox("Sólo se pueden registrar 3 personas autorizadas por niño", MsgBoxStyle.Information, "Personas Autorizadas")
            End If
        End If
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        AgregarPersona()
    End Sub

    ''' <summary>
    ''' Proceeds only when the last loaded list has rows. It reads the key and relationship code
    ''' from the current grid row, but the loop below can replace that code with the first "01" or
    ''' "02" code from a row not matching the selected relative, just as in AgregarPersona.
    ''' </summary>
    Private Sub ModificarPersona()

        If listPersonaAutorizadaExtendedDto.Count > 0 Then
            Dim frmP As New frmAutorizadosParentesco
            frmP.btnAgregar.Text = "Modificar"
            frmP.sCURPMenor = sCURPMenor

            frmP.sCveAutorizado = dgAutorizados(0, dgAutorizados.CurrentRow.Index).Value

            frmP.sParentesco = dgAutorizados(4, dgAutorizados.CurrentRow.Index).Value

            '-- Se revisan los parentescos existentes 
            For i As Integer = 0 To dgAutorizados.RowCount - 1
                Select Case dgAutorizados(4, i).Value
                    Case sParentescoNinoSeleccionado
                        Continue For
                    Case "01"
                        frmP.sParentesco = dgAutorizados(4, i).Value
                        Exit For
                    Case "02"
                        frmP.sParentesco = dgAutorizados(4, i).Value
                        Exit For
                End Select
            Next
            frmP.sParentescoNinoSeleccionado = sParentescoNinoSeleccionado
            ' The person cannot be changed when modifying; the dialog gets the key from column 0 of
            ' the current row, and its button opens that person's detail.
            frmP.cbAutorizados.Enabled = False
            frmP.btnBuscaFolio.Text = "Detalle"

            frmP.ShowDialog()

            ' Reloads through CargaDatosInicio after the dialog closes, so the grid shows stored
            ' data again.
            CargaDatosInicio()
        End If

    End Sub

    ''' <summary>
    ''' Re-reads the list first, and does nothing when no rows are stored. Otherwise it asks for
    ''' confirmation using the name in column 1 of the current row, then deletes by CURP plus the
    ''' key in column 0.
    ''' </summary>
    Private Sub EliminaPersona()

        valores.sCURP = sCURPMenor
        Dim menorescmd As New ExpCargaPersonaAutorizadaCmd(valores)
        dc = menorescmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
            Else
                RedirectToValidationForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
            End If
        Else
            listPersonaAutorizadaExtendedDto = menorescmd.GetResult()

            If listPersonaAutorizadaExtendedDto.Count > 0 Then
                Dim iResp As Integer = MsgBox("Eliminar a " & Me.dgAutorizados(1, Me.dgAutorizados.CurrentRow.Index).Value & " como persona autorizada para " & sNombreMenor, vbYesNo, "¿Quitar Persona Autorizada?")
                ' MsgBox returns a MsgBoxResult, compared here with vbYes. Any other answer ends
                ' the method without changes.
                If iResp = vbYes Then

                    Dim listdto As New PersonaAutorizadaDto
                    listdto.sCURP = sCURPMenor
                    listdto.sCvePersonaAutorizada = dgAutorizados(0, dgAutorizados.CurrentRow.Index).Value

                    Dim elimcredcmd As New ExpEliminaCredencialPersonaResponsableCmd(listdto)
                    dc = elimcredcmd.Execute()
                    If dc.Count > 0 Then
                        If ErrorHandler.HasFatalErrors(dc) Then
                            dc.OrderBySeverity()
                            RedirectToErrorForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
                        Else
                            RedirectToValidationForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
                        End If
                    Else
                        ' A false result with an empty dc means the delete did not take effect.
                        ' The grid is then not reloaded and a critical message is shown.
                        Dim result As Boolean = elimcredcmd.GetResult()
                        If result Then

                            valores.sCURP = sCURPMenor
                            ' Reuses the load command and valores from the start of the method to
                            ' fetch the list after the delete.
                            dc = menorescmd.Execute()

                            If dc.Count > 0 Then
                                If ErrorHandler.HasFatalErrors(dc) Then
                                    dc.OrderBySeverity()
                                    RedirectToErrorForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
                                Else
                                    RedirectToValidationForm("Lista de personas autorizadas ", "- Personas autorizadas :", dc)
                                End If
                            Else
                                listPersonaAutorizadaExtendedDto = menorescmd.GetResult()

                                dgAutorizados.Columns(0).DataPropertyName = "sCvePersonaAutorizada"
                                dgAutorizados.Columns(1).DataPropertyName = "sNombre"
                                dgAutorizados.Columns(2).DataPropertyName = "sDomicilio"
                                dgAutorizados.Columns(3).DataPropertyName = "sParentesco"
                                dgAutorizados.Columns(4).DataPropertyName = "sCveParentesco"
                                dgAutorizados.DataSource = listPersonaAutorizadaExtendedDto
                                dgAutorizados.Refresh()

                                If dgAutorizados.RowCount <= 0 Then
                                    btnModificar.Enabled = False
                                    btnEliminar.Enabled = False
                                Else
                                    btnModificar.Enabled = True
                                    btnEliminar.Enabled = True
                                End If
                            End If
                        Else
                            MsgBox("Incidencia al tratar de eliminar la persona autorizada.", MsgBoxStyle.Critical, "Aviso al eliminar")
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        EliminaPersona()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ModificarPersona()
    End Sub

End Class
