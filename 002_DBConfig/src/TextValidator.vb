' A TextBox subclass that checks its text against a format chosen by MaskType and reports problems
' through its own ErrorProvider. While typing, OnKeyPress sends each printable character for some
' types to a mask method that sets or clears the error icon. On validation, OnValidated strips
' accents and upper-cases the text, then runs a regex or check-digit test for the type, then
' applies the required and length rules. Messages are held only in ep, and each later SetError
' replaces the earlier one. LimpiaErrores and HayErrores walk a container's control tree to clear
' or gather these messages for a whole form.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Public Class TextValidator
    Inherits System.Windows.Forms.TextBox

    Private mType As Types
    ''' <summary>
    ''' Maximum length. Otro, Texto, Numero and NumDecimal test it, and the final check in
    ''' OnValidated applies it to every type. Fixed formats longer than 10, such as the 18-character
    ''' CURP, need it raised to pass.
    ''' </summary>
    Private mSize As Int16 = 10
    ''' <summary>
    ''' Regular expression used only by the Otro type.
    ''' </summary>
    Private mPattern As String
    ''' <summary>
    ''' When True, QuitaAcentos and OnValidated convert the whole text to upper case.
    ''' </summary>
    Private mUpperCase As Boolean = True
    ''' <summary>
    ''' A required field with blank text gets "Campo requerido", and RevisaErrores forces validation
    ''' of such fields.
    ''' </summary>
    Private mRequerido As Boolean = False
    Private numChars As Int16 = 0
    Private BACKSPACE As Int16 = 9
    ''' <summary>
    ''' Public so that the form-level walkers, called on any one instance, can read and clear the
    ''' error of every other TextValidator.
    ''' </summary>
    Public ep As New ErrorProvider

    Public Enum Types
        CURP
        SSN
        NRP
        Telefono
        Numero
        NumDecimal
        Texto
        CP
        Email
        Hora24
        Otro
    End Enum

    'Constructor
    Public Sub New()
        InitializeComponent()

        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ' The icon blinks only when a message different from the current one is set.
        ep.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.BlinkIfDifferentError
        ep.BlinkRate = 1
    End Sub

    ''' <summary>
    ''' Selects the branch run by OnKeyPress and OnValidated. An unset mType holds the first enum
    ''' member, CURP.
    ''' </summary>
    Public Property MaskType() As Types
        Get
            Return mType
        End Get
        Set(ByVal value As Types)
            mType = value
        End Set
    End Property

    Public Property Pattern() As String
        Get
            Return mPattern
        End Get
        Set(ByVal value As String)
            mPattern = value
        End Set
    End Property
    Public Property UpperCase() As String
        Get
            Return mUpperCase
        End Get
        Set(ByVal value As String)
            mUpperCase = value
        End Set
    End Property


    Public Property MaskSize() As Int16
        Get
            Return mSize
        End Get
        Set(ByVal value As Int16)
            mSize = value
        End Set
    End Property

    Public Property Requerido() As Boolean
        Get
            Return mRequerido
        End Get

        Set(ByVal value As Boolean)
            mRequerido = value
        End Set

    End Property

    'Borra acentos de los textos
    Private Sub QuitaAcentos()
        ' Acute and diaeresis vowels of either case become plain upper-case vowels even when
        ' UpperCase is off, so "café" becomes "cafE".
        If Len(Me.Text) > 0 Then
            Me.Text = Replace(Me.Text, "á", "A")
            Me.Text = Replace(Me.Text, "Á", "A")
            Me.Text = Replace(Me.Text, "ä", "A")
            Me.Text = Replace(Me.Text, "Ä", "A")
            Me.Text = Replace(Me.Text, "é", "E")
            Me.Text = Replace(Me.Text, "É", "E")
            Me.Text = Replace(Me.Text, "ë", "E")
            Me.Text = Replace(Me.Text, "Ë", "E")
            Me.Text = Replace(Me.Text, "í", "I")
            Me.Text = Replace(Me.Text, "Í", "I")
            Me.Text = Replace(Me.Text, "ï", "I")
            Me.Text = Replace(Me.Text, "Ï", "I")
            Me.Text = Replace(Me.Text, "ó", "O")
            Me.Text = Replace(Me.Text, "Ó", "O")
            Me.Text = Replace(Me.Text, "ö", "O")
            Me.Text = Replace(Me.Text, "Ö", "O")
            Me.Text = Replace(Me.Text, "ú", "U")
            Me.Text = Replace(Me.Text, "Ú", "U")
            Me.Text = Replace(Me.Text, "ü", "U")
            Me.Text = Replace(Me.Text, "Ü", "U")
        End If

        If mUpperCase Then Me.Text = Me.Text.ToUpper()
        ' Assigning Text moves the caret to the start, so this puts it back at the end.
        Me.Select(Len(Text), 0)
    End Sub

    ''' <summary>
    ''' Computes the check digit of an 11-character NRP from every character except the last. A
    ''' letter first character becomes a two-digit number, then digits are weighted 2,1,2… from the
    ''' right. Products over 9 add their two digits, and the result is 10 minus the last digit of
    ''' the sum, or 0 when that digit is 0.
    ''' </summary>
    Private Function DigitoVerifRegPatronal(ByVal sRegPatronal As String) As Integer

        Dim Asignado As String = ""
        Dim Factor As Integer
        Dim VerifCalculado As Integer
        Dim Primer_digito As String
        Dim Longitud As Integer
        Dim Sumador As Integer
        Dim Multiplicador As Integer
        Dim i As Integer

        Dim RegPatronalTrabaja As String
        Primer_digito = Mid$(sRegPatronal, 1, 1)

        Factor = CInt(Val(Mid$(sRegPatronal, Len(sRegPatronal), 1)))


        If IsNumeric(Trim(Primer_digito)) = True Then
            Asignado = Primer_digito
        ElseIf Asc(Primer_digito) > 64 And Asc(Primer_digito) < 91 Then
            ' Upper-case letters map from their character code minus 55, so A becomes "10" and Z
            ' "35". A lower-case first letter matches neither branch and leaves Asignado empty.
            Asignado = Trim(Str(Asc(Trim(Primer_digito)) - 55))
        End If

        ' Example: "A1234567890" gives "10" & "123456789", so the working string is "10123456789"
        ' with the check digit dropped.
        RegPatronalTrabaja = Trim(Asignado) & Mid$(sRegPatronal, 2, Len(sRegPatronal) - 2)

        Sumador = 0
        Multiplicador = 0

        ' For "10123456789" the weighted sum is 9+8+5+6+1+4+6+2+2+0+2 = 45, so the computed digit
        ' is 10−5 = 5.
        For i = Len(Trim(RegPatronalTrabaja)) To 1 Step -1
            If Multiplicador = 0 Then
                VerifCalculado = CInt(Val(Mid$(RegPatronalTrabaja, i, 1)) * 2)
                Multiplicador = 1
            Else
                VerifCalculado = CInt(Val(Mid$(RegPatronalTrabaja, i, 1)) * 1)
                Multiplicador = 0
            End If

            If VerifCalculado > 9 Then
                Sumador = Sumador + CInt(Val(Mid$(Trim(Str(VerifCalculado)), 1, 1)))
                Sumador = Sumador + CInt(Val(Mid$(Trim(Str(VerifCalculado)), 2, 1)))
            Else
                Sumador = Sumador + VerifCalculado
            End If
        Next


        ' Trim turns the integer sum into its digit string. A sum ending in 0 gives 0, so the
        ' subtraction never yields 10.
        If Mid$(Trim(Sumador), Len(Trim(Sumador)), 1) = "0" Then
            VerifCalculado = CInt(Val(Mid$(Trim(Sumador), Len(Trim(Sumador)), 1)))
        Else
            VerifCalculado = CInt(10 - Mid$(Trim(Sumador), Len(Trim(Sumador)), 1))

        End If
        Return VerifCalculado

    End Function

    'Limpia el ErrorProvider de los TextValidator que se encuentran en el form
    Public Sub LimpiaErrores(ByVal ctrl As Control)
        Dim c As TextValidator
        Dim mensajeError As String = ""
        Dim mensaje As String = ""
        For Each y As Control In ctrl.Controls
            If TypeOf y Is TextValidator Then
                c = DirectCast(y, TextValidator)
                c.ep.SetError(c, Nothing)
            End If
            If (y.Controls.Count > 0) Then
                LimpiaErrores(y)
            End If
        Next

    End Sub

    'Valida si hay errores para mostrar
    Public Function HayErrores(ByVal ctrl As Control) As String
        Dim mensaje As String = RevisaErrores(ctrl)
        If mensaje.Trim <> "" Then
            Return "Incidencia posicione el mouse sobre el ícono rojo que aprece a un lado de los campos que tienen error para ver la descripción."

        Else
            Return ""
        End If
    End Function

    Private Function RevisaErrores(ByVal ctrl As Control) As String
        Dim mensajeError As String = ""
        Dim mensaje As String = ""

        Dim c As TextValidator
        For Each y As Control In ctrl.Controls
            If TypeOf y Is TextValidator Then
                c = DirectCast(y, TextValidator)
                If c.Requerido = True Then
                    ' Calling OnValidated directly validates required fields even if they never
                    ' had focus, so blank ones get "Campo requerido". Other fields keep whatever
                    ' error their last validation left.
                    c.OnValidated(New System.EventArgs)
                End If

                mensaje = DirectCast(y, TextValidator).ep.GetError(DirectCast(y, TextValidator))
                If mensaje.Trim <> "" Then
                    mensajeError &= mensaje & vbNewLine
                End If
            End If
            If (y.Controls.Count > 0) Then
                ' Nested containers go through HayErrores, so they add the fixed notice rather
                ' than their field messages. Either way the total is non-empty when any nested
                ' field has an error.
                mensajeError &= HayErrores(y)
            End If
        Next

        Return mensajeError
    End Function

    ''' <summary>
    ''' Validates only the types specified in the MaskType property of the control
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim c As Char = e.KeyChar
        numChars = Me.Text.Trim.Length
        ' Control keys such as backspace clear the error instead of reaching the per-type checks
        ' below. Types without a Case here get no per-key check.
        If Char.IsControl(c) Then
            ep.SetError(Me, Nothing)
        Else
            ' The mask methods only set or clear the icon and never set e.Handled, so the typed
            ' character is still accepted.
            Select Case Me.mType
                Case Types.SSN
                    SSNMask(c)
                Case Types.CURP
                    CurpMask(c)
                Case Types.Numero
                    NumeroMask(c)
                Case Types.Telefono
                    TelefonoMask(c)
            End Select
        End If
        MyBase.OnKeyPress(e)
    End Sub

    'Validates all the text in the TextValidator
    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        Dim reg As New TextValidator
        ' Runs first so the type checks see text with no accents, upper-case when UpperCase is set. ToUpper
        ' turns ñ into Ñ, which the Texto pattern allows.
        QuitaAcentos()

        ' Clears the previous message so that only this pass decides what is shown.
        ep.SetError(Me, Nothing)

        Dim regex As Regex
        Select Case mType
            Case Types.SSN

                'Se valida el tamaño del Número de Seguridad Social
                regex = New Regex("\d{11}")
                If (regex.IsMatch(Me.Text) = False) Then
                    ep.SetError(Me, "El formato de SSN es: xxxxxxxxxxx")

                Else
                    'Si es el tamaño correcto entonces revisa el Dígito verificador
                    Dim digitoVerificador As Double
                    ' The last character is the check digit, and the loop weights the ones before
                    ' it 2,1,2… from the right, as in DigitoVerifRegPatronal.
                    digitoVerificador = Val(Mid$(Trim(Me.Text), Len(Trim(Me.Text)), 1))
                    Dim VerifCalculado As Integer = 0
                    Dim Multiplicador As Integer = 0
                    Dim Sumador As Integer = 0
                    Dim i As Integer = 0
                    ' Example: "12345678903" gives 0+9+7+7+3+5+8+3+4+1 = 47, so the computed digit
                    ' is 10−7 = 3, which matches the last digit.
                    For i = Len(Trim(Me.Text)) - 1 To 1 Step -1
                        If Multiplicador = 0 Then
                            VerifCalculado = CInt(Val(Mid(Trim(Me.Text), i, 1)) * 2)
                            Multiplicador = 1
                        Else

                            VerifCalculado = CInt(Val(Mid(Trim(Me.Text), i, 1)) * 1)
                            Multiplicador = 0
                        End If


                        If VerifCalculado > 9 Then

                            Sumador = Sumador + CInt(Val(Mid$(Trim(Str(VerifCalculado)), 1, 1)))
                            Sumador = Sumador + CInt(Val(Mid$(Trim(Str(VerifCalculado)), 2, 1)))
                        Else
                            Sumador = Sumador + VerifCalculado
                        End If

                    Next
                    If Mid$(Trim(Sumador), Len(Trim(Sumador)), 1) = "0" Then
                        VerifCalculado = CInt(Val(Mid$(Trim(Sumador), Len(Trim(Sumador)), 1)))
                    Else
                        VerifCalculado = CInt(10 - Mid$(Trim(Sumador), Len(Trim(Sumador)), 1))
                    End If

                    If digitoVerificador <> VerifCalculado Then
                        ep.SetError(Me, "El Número de Seguridad Social es inválido. Revise el Dígito Verificador")
                    End If

                End If

            Case Types.CURP
                ' 18 characters: 4 letters, 6 digits for the birth date, H or M, 5 letters, a
                ' letter or digit, and a final digit. The lower-case ranges matter only when
                ' UpperCase is off.
                Dim curp As String = "[A-Za-z]{4}[0-9]{6}[HM]{1}[A-Za-z]{5}[A-Za-z0-9]{1}[0-9]{1}"

                ' Unanchored, so an 18-character CURP passes even when surrounded by other
                ' characters.
                regex = New Regex(curp)

                If (regex.IsMatch(Me.Text) = False) Then
                    ep.SetError(Me, "El formato de CURP es: XXXX999999SXXXXXX9 (9 es numérico, X alfabético y S una letra entre h y m para especificar el sexo)")
                End If
            Case Types.NRP

                ' Anchored: exactly 11 characters, a letter or digit followed by ten digits.
                Dim nrp As String = "^[A-Za-z0-9][0-9]{10}$"
                regex = New Regex(nrp)
                If (regex.IsMatch(Me.Text) = False) Then
                    ep.SetError(Me, "El formato de NRP es: xaaaaaaaaaa (a es numérico y x alfanumérico)")
                Else
                    ' When the first character is 0, characters two and three are compared
                    ' numerically. For example, "005…" gives "05" < 10 and is flagged.
                    If (Mid(Me.Text(), 1, 1) = "0") Then
                        If (Mid(Me.Text(), 2, 2) < 10) Then
                            ep.SetError(Me, "El formato de Número de Registro Patronal es incorrecto")
                        End If
                    End If
                    ' The check digit is the last character. A mismatch replaces any message set
                    ' just above.
                    If (Me.DigitoVerifRegPatronal(Me.Text) <> Int32.Parse(Mid(Me.Text(), Me.Text.Length, 1))) Then
                        ep.SetError(Me, "Aviso en el dígito verificador del Número de Registro Patronal")
                    End If
                End If
            Case Types.Telefono
                ' The full format is 14 characters including dashes and is unanchored like the SSN
                ' pattern.
                regex = New Regex("\d{4}-\d{4}-\d{4}")
                If (regex.IsMatch(Me.Text) = False) Then
                    ep.SetError(Me, "El formato de teléfono es xxxx-xxxx-xxxx")
                End If
            Case Types.Otro

                ' Pattern must be set before an Otro field is validated, since a Nothing pattern
                ' makes the Regex constructor throw.
                regex = New Regex(mPattern)
                If Len(Me.Text) <= mSize Then
                    If (regex.IsMatch(Me.Text)) = False Then
                        ep.SetError(Me, "El formato no es el adecuado")
                    End If
                Else
                    ep.SetError(Me, "El tamaño del campo no puede ser superior a " & mSize)
                End If


            Case Types.Texto
                ' A negated class: IsMatch is True when any character falls outside letters, Ñ,
                ' digits, space and ". / , -". So a match means error here, unlike the positive
                ' patterns above, and empty text passes.
                Dim texto As String = ("[^A-ZÑa-zñ0-9 ./,-]")
                regex = New Regex(texto)
                If (regex.IsMatch(Me.Text) Or Len(Me.Text) > mSize) Then
                    ep.SetError(Me, "El texto debe ser únicamente de alfanuméricos, con un tamaño máximo de " & MaskSize & " caracteres")
                End If

            Case Types.Numero
                ' Same inverted test with digits only. A negative sign or decimal point is
                ' rejected.
                Dim numero As String = ("[^0-9]")
                regex = New Regex(numero)
                If (regex.IsMatch(Me.Text) Or Len(Me.Text) > mSize) Then
                    ep.SetError(Me, "El texto debe ser únicamente de numéricos, con un tamaño máximo de " & MaskSize & " caracteres")
                End If

            Case Types.NumDecimal
                ' Only digits and dots are allowed, so "1.2.3" passes this character test.
                Dim NumDecimal As String = ("[^0-9.]")
                regex = New Regex(NumDecimal)
                If (regex.IsMatch(Me.Text) Or Len(Me.Text) > mSize) Then
                    ep.SetError(Me, "El texto debe ser únicamente de numéricos, sin caracteres especiales y con un tamaño máximo de " & MaskSize & " caracteres")
                End If

            Case Types.CP
                regex = New Regex("^[0-9]{5}$")
                If (regex.IsMatch(Me.Text) = False) Then
                    ep.SetError(Me, "El formato de Código Postal es: aaaaa (a es numérico)")
                End If

            Case Types.Email

                regex = New Regex("^\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*$")
                If (regex.IsMatch(Me.Text) = False) Then
                    ' Blank text passes, so an optional email may stay empty. Requerido below
                    ' still catches blank required fields.
                    If (Len(Me.Text.Trim) <> 0) Then
                        ep.SetError(Me, "El formato no corresponde con un correo electrónico válido")
                    End If

                End If
            Case Types.Hora24

                ' Two-digit hour 00–23 and minute 00–59. "23:59" passes, while "24:00" and "9:30"
                ' fail.
                regex = New Regex("^(0[0-9]|1[0-9]|2[0123]):(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])$")
                If (regex.IsMatch(Me.Text) = False) Then
                    ep.SetError(Me, "El formato de la Hora es: hh:mm (hh entre 00 y 23 y mm entre 00 y 59)")
                End If


        End Select

        ' Runs after the type check and replaces its message when the text is blank.
        If Len(Me.Text.Trim) = 0 And Me.Requerido Then ep.SetError(Me, "Campo requerido")

        ' Applies to every type and overrides any earlier message. Len counts untrimmed text, so
        ' trailing spaces count.
        If Len(Text) > MaskSize Then
            ep.SetError(Me, "El límite de caracteres permitidos es " & MaskSize)
        End If
        ' Applied again here because QuitaAcentos ran before the type checks.
        If mUpperCase Then
            Me.Text = Me.Text.ToUpper()
        End If
        MyBase.OnValidated(e)
    End Sub


    ''' <summary>
    ''' Clears the error on a letter or digit and sets it on anything else. OnKeyPress dispatches no
    ''' type to it.
    ''' </summary>
    Public Sub NRPMask(ByVal c As Char)

        If (Char.GetNumericValue(c) = 3 Or
            Char.GetNumericValue(c) = 22 Or
            Char.GetNumericValue(c) = 24 Or
            Char.GetNumericValue(c) = 26) Then
            'do nothing
        ElseIf Not Char.IsLetterOrDigit(c) Then
            ep.SetError(Me, "El NRP sólo puede tener letras o números")
        Else
            ep.SetError(Me, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Flags letters and punctuation only, so spaces and symbols pass. It never clears an error, so
    ''' only a control key or revalidation removes one.
    ''' </summary>
    Public Sub SSNMask(ByVal c As Char)

        If (Char.GetNumericValue(c) = 3 Or
            Char.GetNumericValue(c) = 22 Or
            Char.GetNumericValue(c) = 24 Or
            Char.GetNumericValue(c) = 26) Then
            'do nothing
        ElseIf Char.IsLetter(c) Or Char.IsPunctuation(c) Then
            ep.SetError(Me, "El número de seguridad social no puede incluir alfanuméricos")
        End If

    End Sub

    ''' <summary>
    ''' Flags any non-digit and never clears, so the icon stays until a control key or validation.
    ''' </summary>
    Public Sub NumeroMask(ByVal c As Char)

        If (Char.GetNumericValue(c) = 3 Or
            Char.GetNumericValue(c) = 22 Or
            Char.GetNumericValue(c) = 24 Or
            Char.GetNumericValue(c) = 26) Then
            'do nothing
        ElseIf Not Char.IsDigit(c) Then
            ep.SetError(Me, "El texto sólo puede incluír dígitos")
        End If
    End Sub

    ''' <summary>
    ''' Flags anything that is not a letter or digit. OnKeyPress does not dispatch the Texto type to
    ''' it.
    ''' </summary>
    Public Sub TextoMask(ByVal c As Char)

        If (Char.GetNumericValue(c) = 3 Or
            Char.GetNumericValue(c) = 22 Or
            Char.GetNumericValue(c) = 24 Or
            Char.GetNumericValue(c) = 26) Then
            'do nothing
        ElseIf Not Char.IsLetterOrDigit(c) Then
            ep.SetError(Me, "El texto sólo puede ser texto o dígito")
        End If
    End Sub
    ''' <summary>
    ''' Clears the icon again on each valid letter or digit, so only the most recent key decides
    ''' what shows while typing.
    ''' </summary>
    Public Sub CurpMask(ByVal c As Char)

        If (Char.GetNumericValue(c) = 3 Or
            Char.GetNumericValue(c) = 22 Or
            Char.GetNumericValue(c) = 24 Or
            Char.GetNumericValue(c) = 26) Then
            'do nothing
        ElseIf Not Char.IsLetterOrDigit(c) Then
            ep.SetError(Me, "La CURP sólo puede tener letras o números")
        Else
            ep.SetError(Me, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Flags letters only, so the dashes of the xxxx-xxxx-xxxx format are accepted while typing.
    ''' </summary>
    Public Sub TelefonoMask(ByVal c As Char)

        If (Char.GetNumericValue(c) = 3 Or
            Char.GetNumericValue(c) = 22 Or
            Char.GetNumericValue(c) = 24 Or
            Char.GetNumericValue(c) = 26) Then
            'do nothing
        ElseIf (Char.IsLetter(c)) Then
            ep.SetError(Me, "El teléfono no puede incluir alfanuméricos")
        End If

    End Sub
    
End Class
