Option Compare Text
Imports BELDETOR.Dto.EncBajas
Imports BELDETOR.Command.EncBajas
Imports BELDETOR.Framework
Public Class frmBajasEncuesta
    ' IdEncBajaProgramacion.
    Public idEncBajaProgramacion As Integer
    ''' <summary>
    ''' This is the vertical gap in pixels added after each category title and each question.
    ''' </summary>
    Const espacioEntreReactivos As Integer = 17

    ''' <summary>
    ''' Any message in dc, fatal or not, redirects and returns Nothing. A list comes back only when
    ''' the command reports nothing.
    ''' </summary>
    Private Function ObtenerCuestionarioDirectora() As List(Of BELDETOR.Dto.EncBajas.EncBajaCatCategoriaPreguntaDto)
        Dim cmd As New BELDETOR.Command.EncBajas.EncBajasObtenerCuestionarioDirectoraCmd()
        dc = cmd.Execute()

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Captura de encuesta de bajas", "-  :", dc)
                Return Nothing
            Else
                RedirectToValidationForm("Captura de encuesta de bajas", "-  :", dc)
                Return Nothing
            End If
        Else
            Return cmd.GetResult
        End If
    End Function

    ''' <summary>
    ''' Any message in dc, fatal or not, yields False. The command's result is returned only when dc
    ''' is empty.
    ''' </summary>
    Private Function ResponderEncuestaDirectora(ByVal idEncBajaProgramacion As Integer, ByVal listaEncBajaRespuesta As List(Of EncBajaRespuestaDto)) As Boolean
        Dim cmd As New EncBajaResponderEncuestaDirectoraCmd(idEncBajaProgramacion, listaEncBajaRespuesta)
        dc = cmd.Execute()

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Captura de encuesta de bajas", "-  :", dc)
                Return False
            Else
                RedirectToValidationForm("Captura de encuesta de bajas", "-  :", dc)
                Return False
            End If
        Else
            Return cmd.GetResult
        End If
    End Function

    ''' <summary>
    ''' Text answers are checked only when no exclusive checkbox in the panel is left unchecked. If
    ''' any exclusive box is unchecked, this returns True without looking at the text fields. Each
    ''' empty text field shows its own warning.
    ''' </summary>
    Private Function ValidarCamposObligatorios() As Boolean
        Dim resultadoValidacion As Boolean = True

        Dim hayRespuestaExcluyenteChecada As Boolean = True
        ' Recorremos todos los controles del panel de preguntas
        For Each ctrl As Object In pnlCuestionario.Controls
            ' Pregunta tipo selección.
            If TypeOf (ctrl) Is CheckBox Then
                ' Tag is read late-bound, so every CheckBox and TextBox added to the panel must
                ' carry a Tag with IdPregunta, Categoria and Excluyente, or the lookup fails at
                ' run time.
                Dim ckb As CheckBox = CType(ctrl, CheckBox)
                ' Cuando la pregunta sea excluyente, validamos si esta checada.
                If ckb.Tag.Excluyente And Not ckb.Checked Then
                    ' Hay una pregunta excluyente sin checar.
                    hayRespuestaExcluyenteChecada = False
                End If
            End If

        Next

        ' Recorremos todos los controles del panel de preguntas
        If hayRespuestaExcluyenteChecada Then
            For Each ctrl As Object In pnlCuestionario.Controls
                ' Valida las preguntas de tipo texto requeridas.
                If TypeOf (ctrl) Is TextBox Then
                    Dim txt As TextBox = CType(ctrl, TextBox)
                    ' Cuando no se ha capturado en una pregunta tipo texto.
                    If txt.Text = String.Empty Then
                        resultadoValidacion = False
                        ' Lanzar mensaje de error.
                        MessageBox.Show("El campo referente a (Otros Motivos) es requerido.", "Encuesta de Bajas", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            Next
        End If

        Return resultadoValidacion

    End Function

    Private Sub frmBajasEncuesta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Ubicacion de controles.
        Dim ubicacionVertical As Integer = 5
        ' Obtencion de datos para el cuestionario de la directora.
        Dim cuestionario = ObtenerCuestionarioDirectora()
        ' Without a questionnaire there is nothing to answer; Aceptar stays off so that an empty
        ' survey is not marked as captured.
        If cuestionario Is Nothing Then
            btnAceptar.Enabled = False
            Return
        End If

        ' Obtenemos categorias (orden, nombre).
        Dim listaCategorias = (From c In cuestionario Order By c.EncBajaCatCategoria.Orden
                               Select c.EncBajaCatCategoria.Orden, c.EncBajaCatCategoria.Nombre).Distinct.ToList

        ''''' Construimos el Cuestionario.
        For index As Integer = 0 To listaCategorias.Count - 1
            ' Categories are distinct by (Orden, Nombre), but their questions are picked by Nombre
            ' alone. Two categories that share a name with different Orden would each list the
            ' other's questions.
            Dim estaCategoria = listaCategorias.Item(index)

            ' Creamos el Label que sera el Titulo de la categoria.
            Dim lblCategoria As New Label()
            lblCategoria.AutoSize = True
            lblCategoria.Name = "lbl" & estaCategoria.Orden.ToString & estaCategoria.Nombre.ToString
            ' For example, Orden 2 with Nombre "SALUD" shows "2. SALUD".
            lblCategoria.Text = estaCategoria.Orden.ToString & ". " & estaCategoria.Nombre.ToString
            lblCategoria.Location = New System.Drawing.Point(20, ubicacionVertical)
            ' Agrega el control al Panel.
            pnlCuestionario.Controls.Add(lblCategoria)
            ' Layout example: the first label sits at y=5, and its first checkbox at 22. A text
            ' box placed at 39 moves the next item to 39+50+17=106. Each category then adds 10
            ' more.
            ubicacionVertical = ubicacionVertical + espacioEntreReactivos

            ' Obtenemos las preguntas del tipo.
            Dim listaPreguntas As List(Of EncBajaCatCategoriaPreguntaDto) = (From cue In cuestionario Where cue.EncBajaCatCategoria.Nombre = estaCategoria.Nombre Order By cue.Orden Select cue).ToList()
            ''''' Ahora, construimos las preguntas.
            For Each pregunta In listaPreguntas
                ' Objeto que se guardara (uso en validacion)
                Dim objetoTag = New With {.IdPregunta = pregunta.Id, .Categoria = estaCategoria.Nombre, .Excluyente = pregunta.Excluyente}
                ' Hay respuesta tipo de seleccion.
                If pregunta.TipoRespuesta = 1 Then
                    ' Creamos el ckb de acuerdo a la pregunta y ubicacion.
                    Dim ckbPregunta As New CheckBox()
                    ckbPregunta.AutoSize = True
                    ' The name "ckb" plus the question Id lets the exclusive handler tell this box
                    ' apart from the others, so Ids must be unique.
                    ckbPregunta.Name = "ckb" & pregunta.Id.ToString
                    ckbPregunta.Text = pregunta.EncBajaCatPregunta.Descripcion
                    ' Asignamos el objeto para evaluar su comportamiento en la validacion.
                    ckbPregunta.Tag = objetoTag
                    ckbPregunta.Location = New System.Drawing.Point(50, ubicacionVertical)
                    ' Asignamos el manejador de eventos
                    AddHandler ckbPregunta.CheckedChanged, AddressOf ckbPregunta_CheckedChanged

                    pnlCuestionario.Controls.Add(ckbPregunta)
                ElseIf pregunta.TipoRespuesta = 3 Then
                    ' This value is used both as the text box height in pixels and as the extra
                    ' vertical advance after it.
                    Dim textoMaxLineas As Integer = 50
                    Dim txtPregunta As New TextBox()
                    txtPregunta.AutoSize = True
                    txtPregunta.Name = "txt" & pregunta.Id.ToString
                    ' Asignamos el objeto para evaluar su comportamiento en la validacion.
                    txtPregunta.Tag = objetoTag
                    txtPregunta.Location = New System.Drawing.Point(50, ubicacionVertical)
                    txtPregunta.Multiline = True
                    txtPregunta.Size = New Size(400, textoMaxLineas)
                    pnlCuestionario.Controls.Add(txtPregunta)
                    ubicacionVertical = ubicacionVertical + textoMaxLineas
                End If

                ' Type 1 gets a checkbox and type 3 a text box. Any other type creates no control
                ' but still advances by 17 pixels.
                ubicacionVertical = ubicacionVertical + espacioEntreReactivos
            Next

            ubicacionVertical = ubicacionVertical + 10 ' control visual al iniciar la siguiente categoria
        Next
    End Sub

    ''' <summary>
    ''' Evento que se lanza al cambiar el estado (checkedChange) en las preguntas tipo de selección unica.
    ''' </summary>
    ''' <param name="sender">CheckBox de pregunta</param>
    ''' <param name="e">eventArgs</param>
    ''' <remarks></remarks>
    Private Sub ckbPregunta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ckbPregunta As CheckBox = CType(sender, CheckBox)
        ' Cuando el ckb ha sido checado, se desseleccionaran las respuestas de la misma categoria segun sea excluyente o no.
        If ckbPregunta.Checked Then
            ' Unchecking boxes below fires this handler again, but it does nothing when Checked is
            ' False, so the changes do not cascade.
            If ckbPregunta.Tag.Excluyente = True Then
                'Cuando es la de exclusion, descheckeamos todos los demás de la MISMA (Categoria).
                For Each ctrl As Object In pnlCuestionario.Controls
                    If TypeOf (ctrl) Is CheckBox Then
                        ' Under Option Compare Text, the Categoria comparison ignores case. A
                        ' checked exclusive answer clears every other box in its category,
                        ' including other exclusive ones.
                        Dim ckb As CheckBox = CType(ctrl, CheckBox)
                        ' Hay un control que comparte la misma categoria pero que NO es el actual.
                        If ckb.Tag.Categoria = ckbPregunta.Tag.Categoria And ckbPregunta.Name <> ckb.Name Then
                            ckb.Checked = False
                        End If
                    End If
                Next
            Else
                'Cuando se activa una pregunta NO EXCLUYENTE se desactivan todas las EXCLUYENTES de la misma categoria
                For Each ctrl As Object In pnlCuestionario.Controls
                    If TypeOf (ctrl) Is CheckBox Then
                        Dim ckb As CheckBox = CType(ctrl, CheckBox)
                        ' Hay un control excluyente que comparte la misma categoria.
                        If ckb.Tag.Categoria = ckbPregunta.Tag.Categoria And ckb.Tag.Excluyente = True Then
                            ckb.Checked = False
                        End If
                    End If
                Next
            End If
        End If
    End Sub


    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Dim banderaResultado As Boolean
        Dim allGood As Boolean = ValidarCamposObligatorios()
        If allGood Then
            ' Pide una confirmacion antes de continuar
            If Windows.Forms.MessageBox.Show("¿Estás seguro de guardar la información seleccionada?", "Encuesta de Bajas", _
                                                MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Reunimos toda la informacion
                Dim respuestas As New List(Of EncBajaRespuestaDto)
                ' Recorremos todos los controles del panel de preguntas
                For Each ctrl As Object In pnlCuestionario.Controls
                    ' Respuesta tipo seleccion
                    If TypeOf (ctrl) Is CheckBox Then
                        ' Every checkbox sends an answer, checked or not, with Respuesta set to
                        ' its Checked state.
                        Dim respuesta As New EncBajaRespuestaDto
                        Dim ckb As CheckBox = CType(ctrl, CheckBox)
                        respuesta.IdCategoriaPregunta = ckb.Tag.IdPregunta
                        respuesta.Respuesta = ckb.Checked
                        ' Agregamos la pregunta.
                        respuestas.Add(respuesta)
                        ' Respuesta tipo Texto
                    ElseIf TypeOf (ctrl) Is TextBox Then
                        Dim respuesta As New EncBajaRespuestaDto
                        Dim txt As TextBox = CType(ctrl, TextBox)
                        respuesta.IdCategoriaPregunta = txt.Tag.IdPregunta
                        respuesta.RespuestaAbierta = txt.Text
                        ' Agregamos la respuesta.
                        respuestas.Add(respuesta)
                    End If
                Next

                ''' Mandamos ejecutar la funcion que inserta toda la informacion.
                banderaResultado = ResponderEncuestaDirectora(idEncBajaProgramacion, respuestas)
                If Not banderaResultado Then Exit Sub

                ' Owner must be a frmAlarmaEncuestaBajas. The owner is reloaded only when the
                ' save returned True, and then this form closes.
                Dim frmPadre As frmAlarmaEncuestaBajas = Owner
                frmPadre.frmAlarmaEncuestaBajas_Load(sender, e)

                ''''' Cerramos el formulario.
                Me.Close()
            End If
        End If

    End Sub
End Class
