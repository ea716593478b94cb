' A TextBox that checks its text against a format chosen by MaskType and reports problems through
' its own ErrorProvider icon rather than rejecting input. Keystrokes pass through OnKeyPress,
' where some formats flag a bad character but still let it in. The full check runs in OnValidated:
' it strips accents, clears the old error, then runs the format, required and length checks. Each
' SetError replaces the previous message, so the last failing check decides what the icon shows.
' LimpiaErrores and HayErrores walk a container's children to clear or gather the errors of every
' TextValidator inside it.
Option Compare Text

Imports System.ComponentModel
Imports System.Text.RegularExpressions


Public Class TextValidator : Inherits System.Windows.Forms.TextBox

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Runs the parameterless constructor first, then registers with the container so that it
    ''' disposes this control along with its other components.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(container As IContainer)
        MyClass.New()

        'Requerido para admitir el Diseñador de Windows Forms
        If Not (container Is Nothing) Then
            container.Add(Me)
        End If

    End Sub

    'O.S. Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        ' The Finally makes the base TextBox dispose even if disposing the component container
        ' throws.
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido  por el Diseñador de Windows Forms 
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

#Region " Siempre Use This..End Sub cuando sobrecargue el método Sub New() "
    Public Sub New()
        MyBase.new()

        'El Diseñador de Windows Forms necesita esta llamada
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        BorderStyle = BorderStyle.FixedSingle
        ' With BlinkIfDifferentError the icon blinks only when a new message differs from the one
        ' already shown.
        ep.BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
        ep.BlinkRate = 1
    End Sub
#End Region

    'Create Enum named Types
    Enum Types
        ''' <summary>
        ''' CURP is the first member and so has value 0, which is what mType holds until MaskType is
        ''' set; a new control is therefore validated as a CURP by default.
        ''' </summary>
        CURP
        SSN
        NRP
        Porcentaje
        Telefono
        Numero
        NumDecimal
        Texto
        CP
        Email
        Hora24
        Otro
        SoloLetras
    End Enum

    'Place Private Variables here
    Private mType As Types
    ''' <summary>
    ''' Maximum length used by the Otro, Texto, Numero, NumDecimal and SoloLetras checks, and by the
    ''' length check that ends OnValidated for every type.
    ''' </summary>
    Private mSize As Short = 10
    Private mPattern As String
    Private mUpperCase As Boolean = True
    ''' <summary>
    ''' When true, blank text gets "Campo requerido" on validation, and RevisaErrores forces
    ''' validation before reading the error.
    ''' </summary>
    Private mRequerido As Boolean = False
    Private numChars As Short = 0
    Private BACKSPACE As Short = 9

    'Declara ErrorProvider
    Public ep As New ErrorProvider

    'Have a Property called Type
    Public Property MaskType() As Types
        Get
            Return Me.mType
        End Get
        Set(Value As Types)
            mType = Value
        End Set
    End Property

    'Have a Property called Pattern
    Public Property Pattern() As String
        Get
            Return mPattern
        End Get
        Set(Value As String)
            ' Read as a regular expression only for Otro, and it must be set before such a field
            ' validates, because the Regex constructor throws on a null pattern.
            mPattern = Value
        End Set
    End Property

    'Have a Property called UpperCase
    Public Property UpperCase() As String
        Get
            ' Exposed as a string: the getter turns the Boolean into "True" or "False", and the
            ' setter parses with CBool, so any text that is not a boolean or numeric string throws
            ' InvalidCastException.
            Return Me.mUpperCase
        End Get
        Set(Value As String)
            Me.mUpperCase = CBool(Value)
        End Set
    End Property

    'Have a Property called MaskSize
    Public Property MaskSize() As Short
        Get
            Return Me.mSize
        End Get
        Set(Value As Short)
            Me.mSize = Value
        End Set
    End Property

    'Have a Property called Required
    Public Property Requerido() As Boolean
        Get
            Return Me.mRequerido
        End Get
        Set(Value As Boolean)
            Me.mRequerido = Value
        End Set
    End Property

    ''' <summary>
    ''' Each accented or dieresis vowel becomes its plain uppercase vowel even when UpperCase is
    ''' false, so "canción" becomes "canciOn"; Ñ and ñ are left alone.
    ''' </summary>
    Private Sub QuitaAcentos()
        If Len(Me.Text) > 0 Then
            Text = Replace(Text, "á", "A", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Á", "A", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "ä", "A", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Ä", "A", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "é", "E", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "É", "E", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "ë", "E", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Ë", "E", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "í", "I", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Í", "I", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "ï", "I", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Ï", "I", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "ó", "O", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Ó", "O", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "ö", "O", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Ö", "O", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "ú", "U", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Ú", "U", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "ü", "U", 1, -1, CompareMethod.Text)
            Text = Replace(Text, "Ü", "U", 1, -1, CompareMethod.Text)
        End If
        'Mayúsculas de las letras alfanuméricas
        If mUpperCase Then Text = Text.ToUpper()
        ' Reassigning Text sends the caret to the start; this puts it back after the last
        ' character.
        Me.Select(Len(Text), 0)
    End Sub
    'Digito verificador del Registro Patronal
    Private Function DigitoVerifRegPatronal(ByVal sRegPatronal As String) As Integer
        Dim iTotal, iIndice, iPosicionPar, iResultado, iLetra As Integer
        Dim sNumsTotal, sLetra, sValorLetra As String

        iTotal = 0
        sNumsTotal = ""
        sLetra = Mid(sRegPatronal, 1, 1)
        iLetra = Val(Mid(sRegPatronal, Len(sRegPatronal), 1))

        'Si el primer valor del número de registro patronal es una letra
        'calculamos el valor que tendría
        If IsNumeric(Trim(sLetra)) Then
            sValorLetra = sLetra
        ElseIf Asc(sLetra) > 64 And Asc(sLetra) < 91 Then
            sValorLetra = Trim(Str(Asc(Trim(sLetra)) - 55))
        End If

        ' For an 11-character input this keeps characters 2 to 10 after the converted prefix, so
        ' the check digit itself never enters the sum.
        sRegPatronal = Trim(sValorLetra) & Mid(sRegPatronal, 2, Len(sRegPatronal) - 2)
        iTotal = 0
        iPosicionPar = 0

        ' iPosicionPar starts at 0, so the rightmost digit is doubled. A doubled result above 9
        ' adds its two digits, so 18 adds 1 + 8.
        For iIndice = Len(Trim(sRegPatronal)) To 1 Step -1
            If iPosicionPar = 0 Then
                iResultado = Val(Mid(sRegPatronal, iIndice, 1)) * 2
                iPosicionPar = 1
            Else
                iResultado = Val(Mid(sRegPatronal, iIndice, 1)) * 1
                iPosicionPar = 0
            End If
            If iResultado > 9 Then
                iTotal = iTotal + Val(Mid(Trim(Str(iResultado)), 1, 1))
                iTotal = iTotal + Val(Mid(Trim(Str(iResultado)), 2, 1))
            Else
                iTotal = iTotal + iResultado
            End If
        Next iIndice

        ' If the total ends in 0 the digit is 0, otherwise it is 10 minus the last digit: 45 gives
        ' 5 and 40 gives 0. The subtraction relies on implicit string-to-number conversion, since
        ' Option Strict is off here.
        If Mid(Trim(iTotal), Len(Trim(iTotal)), 1) = "0" Then
            iResultado = Val(Mid(Trim(iTotal), Len(Trim(iTotal)), 1))
        Else
            iResultado = 10 - Mid(Trim(iTotal), Len(Trim(iTotal)), 1)
        End If

        Return iResultado
    End Function
    ''' <summary>
    ''' Depth-first walk that clears the error of every TextValidator below ctrl at any depth, but
    ''' not of ctrl itself. It uses no instance state, so any instance can clear another container's
    ''' fields.
    ''' </summary>
    Public Sub LimpiaErrores(ByVal ctrl As Control)
        Dim Mensaje As String = ""
        Dim MensajeError As String = ""

        For Each ctr As Control In ctrl.Controls
            If TypeOf ctr Is TextValidator Then
                Dim txt As TextValidator = ctr
                txt.ep.SetError(txt, Nothing)
            End If
            If ctr.Controls.Count > 0 Then
                LimpiaErrores(ctr)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns a fixed instruction message when RevisaErrores collected any text, else an empty
    ''' string. Callers test for a non-empty result, while the individual messages stay in each
    ''' icon's tooltip.
    ''' </summary>
    Public Function HayErrores(ByVal ctrl As Control) As String
        Dim ErroresEncontrados As String = RevisaErrores(ctrl)
        Dim Salida As String

        If ErroresEncontrados.Trim <> "" Then
            Salida = "Incidencia posicione el mouse sobre el ícono rojo que aprece a un lado de los campos que tienen error para ver la descripción."
        Else
            Salida = ""
        End If

        Return Salida
    End Function


    'Recorremos todos cuntroles hijos que contenga el padre en busca de validaciones pendientes
    Private Function RevisaErrores(ByVal ctrl As Control) As String
        Dim Errores As String = ""
        Dim MensajeError As String = ""
        For Each ctr As Control In ctrl.Controls
            If TypeOf ctr Is TextValidator Then
                Dim txt As TextValidator = ctr
                'Forzamos la validación del control
                If txt.Requerido Then txt.OnValidated(New EventArgs)

                'Leemos el mensjae casi lsito
                MensajeError = CType(ctr, TextValidator).ep.GetError(ctr)
                If MensajeError.Trim <> "" Then
                    Errores = Errores + MensajeError + ControlChars.NewLine
                End If
            End If
            If ctr.Controls.Count > 0 Then
                ' A nested container contributes the fixed HayErrores message rather than its own
                ' messages; this still makes the total non-empty whenever anything inside it
                ' failed.
                Errores = Errores + HayErrores(ctr)
            End If
        Next
        Return Errores
    End Function

    ''' <summary>
    ''' The base runs first, so KeyPress handlers see the character before the masks do. The masks
    ''' never set Handled, so a character is always inserted and only flagged. numChars holds the
    ''' trimmed length before the new character is added, because KeyPress comes before the text
    ''' changes.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim ch As Char = e.KeyChar
        MyBase.OnKeyPress(e)

        numChars = Me.Text.Trim.Length
        'Si es un caracter que no está en la ISO solo mandamos mensaje
        'de error y salimos sin aplicar mascaras de validación específicas
        If Char.IsControl(ch) Then
            ep.SetError(Me, Nothing)
            Exit Sub
        End If

        ' Only SSN, CURP, Numero and Telefono are checked per keystroke; every other type waits
        ' for OnValidated, and NRPMask and TextoMask are not called from here.
        Select Case Me.mType
            Case Types.SSN
                Call SSNMask(ch)
            Case Types.CURP
                Call CurpMask(ch)
            Case Types.Numero
                Call NumeroMask(ch)
            Case Types.Telefono
                Call TelefonoMask(ch)
            Case Else
                'Do Nothing
        End Select
    End Sub

    ''' <summary>
    ''' The order matters: accent removal, clearing, the type check, the required check and then the
    ''' length check, each later SetError overriding an earlier one. It runs after normal focus
    ''' validation and is also called directly by RevisaErrores.
    ''' </summary>
    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        'Revisamos el formato final y proporcionamos un mensaje completo
        Dim vRevise As Regex
        Dim mValidator As New TextValidator

        'Quita acentos
        QuitaAcentos()
        'Always clear error provider
        ep.SetError(Me, Nothing)
        'Entonces probamos para la curp y el formato ssn
        Select Case Me.mType
            Case Types.SSN
                ' IsMatch succeeds when eleven consecutive digits appear anywhere in the text; a
                ' longer text is caught only by the length check at the end.
                vRevise = New Regex("\d{11}")
                'Check for a match
                If Not vRevise.IsMatch(Me.Text) Then
                    'No Match
                    ep.SetError(Me, "El formato de NSS es: xxxxxxxxxxx")
                Else
                    ' The last character is the control digit. The loop covers positions Len-1
                    ' down to 1, doubling the digit beside it first. Example: "12345678903" sums
                    ' to 47, so the expected digit is 10 - 7 = 3, which matches.
                    Dim NumControl As Double = Val(Mid(Trim(Text), Len(Trim(Text)), 1))
                    Dim sumaNSS As Integer = 0
                    Dim posImpar As Integer = 0
                    Dim PosPar As Integer = 0
                    Dim ptrPos As Integer = 0
                    Dim Resultado As Integer = 0

                    For ptrPos = Len(Trim(Me.Text)) - 1 To 1 Step -1
                        If posImpar = 0 Then
                            Resultado = Val(Mid(Trim(Text), ptrPos, 1)) * 2
                            posImpar = 1
                        Else
                            Resultado = Val(Mid(Trim(Text), ptrPos, 1)) * 1
                            posImpar = 0
                        End If
                        If Resultado > 9 Then
                            sumaNSS = sumaNSS + Val(Mid(Trim(Str(Resultado)), 1, 1))
                            sumaNSS = sumaNSS + Val(Mid(Trim(Str(Resultado)), 2, 1))
                        Else
                            sumaNSS = sumaNSS + Resultado
                        End If
                    Next
                    If Mid(Trim(sumaNSS), Len(Trim(sumaNSS)), 1) = "0" Then
                        Resultado = Val(Mid(Trim(sumaNSS), Len(Trim(sumaNSS)), 1))
                    Else
                        Resultado = 10 - Mid(Trim(sumaNSS), Len(Trim(sumaNSS)), 1)
                    End If

                    If NumControl <> Resultado Then
                        ep.SetError(Me, "El Número de Seguridad Social es inválido. Revise el Dígito Verificador")
                    End If
                End If
            Case Types.CURP
                ' Four letters, six digits for the birth date, H or M, five letters, a letter or
                ' digit, then a digit: 18 characters. [HM] matches only capitals, which the
                ' earlier uppercasing supplies.
                Dim strPattern As String = "[A-Za-z]{4}[0-9]{6}[HM]{1}[A-Za-z]{5}[A-Za-z0-9]{1}[0-9]{1}"
                vRevise = New Regex(strPattern)
                'Check for match
                If Not vRevise.IsMatch(Me.Text) Then
                    'No Match
                    ep.SetError(Me, "El formato de CURP es: XXXX999999SXXXXXX9 (9 es numérico, X alfabético " & _
                        "y S una letra entre h y m para especificar el sexo)")
                Else
                    'Verificamos el rango de la fecha es correcta
                    Dim sFecha As String
                    Dim dFecha As Date
                    ' Builds day/month/year from positions 9–10, 7–8 and 5–6, so "850312" gives
                    ' "12/03/85". Convert.ToDateTime reads it in the current culture, and
                    ' impossible dates throw into the Catch.
                    sFecha = Mid(Trim(Text), 9, 2) & "/" & Mid(Trim(Text), 7, 2) & "/" & Mid(Trim(Text), 5, 2)
                    Try
                        dFecha = Format(System.Convert.ToDateTime(sFecha), "dd/MM/yy")
                    Catch
                        ep.SetError(Me, "El formato de la CURP es invalido verifique los digitos " & _
                            "en la Fecha de Nacimiento, el formato de la Fecha de Nacimiento es AAMMDD")
                    End Try
                End If
            Case Types.NRP
                ' One letter or digit followed by ten digits.
                Dim strPattern As String = "[A-Za-z0-9][0-9]{10}"
                vRevise = New Regex(strPattern)
                'Check for match
                If Not vRevise.IsMatch(Me.Text) Then
                    'No Match
                    ep.SetError(Me, "El formato de NRP es: xaaaaaaaaaa (a es numérico y x alfanumérico)")
                Else
                    'Verificamos el dígito verificador
                    If Mid(Text, 1, 1) = "0" Then
                        ' A leading "0" followed by 00–09 is flagged, but a failing check-digit
                        ' test below replaces that message.
                        If Mid(Text, 2, 2) < 10 Then
                            ep.SetError(Me, "El formato de Número de Registro Patronal es incorrecto")
                        End If
                    End If
                    'Revisamos el digito verificador
                    If DigitoVerifRegPatronal(Text) <> Val(Mid(Text, Len(Text), 1)) Then
                        ep.SetError(Me, "Aviso en el dígito verificador del Número de Registro Patronal")
                    End If
                End If
            Case Types.Telefono
                ' TelefonoMask flags only letters, so the dashes this pattern needs can be typed.
                vRevise = New Regex("\d{4}-\d{4}-\d{4}")
                'Check for match
                If Not vRevise.IsMatch(Me.Text) Then
                    'No Match
                    ep.SetError(Me, "El formato de teléfono es xxxx-xxxx-xxxx")
                End If
            Case Types.Otro
                vRevise = New Regex(mPattern)
                ' An over-length text gets the size message, and the pattern is not tried on it.
                If Len(Me.Text) <= Me.mSize Then
                    'Check for match
                    If Not vRevise.IsMatch(Me.Text) Then
                        'No Match
                        ep.SetError(Me, "El formato no es el adecuado")
                    End If
                Else
                    ep.SetError(Me, "El tamaño del campo no puede ser superior a " + CStr(Me.mSize))
                End If

            Case Types.Texto
                ' The class is negated, so a match means some character lies outside letters, Ñ/ñ,
                ' digits, space, period, slash, comma and hyphen.
                Dim strPattern As String = "[^A-ZÑa-zñ0-9 ./,-]"
                vRevise = New Regex(strPattern)
                'Check for match
                If vRevise.IsMatch(Me.Text) Or Len(Me.Text) > Me.mSize Then
                    'No Match
                    ep.SetError(Me, "El texto debe ser únicamente de alfanuméricos, " + _
                    "con un tamaño máximo de " + CStr(Me.MaskSize) + " caracteres")
                End If
            Case Types.Numero
                ' Any non-digit fails; empty text passes here.
                vRevise = New Regex("[^0-9]")
                'Check for match
                If vRevise.IsMatch(Me.Text) Or Len(Me.Text) > Me.mSize Then
                    'No Match
                    ep.SetError(Me, "El texto debe ser únicamente de numéricos, " + _
                     "con un tamaño máximo de " + CStr(Me.MaskSize) + " caracteres")
                End If
            Case Types.NumDecimal
                ' Digits and periods in any count pass, so "1.2.3" is accepted.
                vRevise = New Regex("[^0-9.]")
                'Check for match
                If vRevise.IsMatch(Me.Text) Or Len(Me.Text) > Me.mSize Then
                    'No Match
                    ep.SetError(Me, "El texto debe ser únicamente de numéricos, sin caracteres especiales y " + _
                     "con un tamaño máximo de " + CStr(Me.MaskSize) + " caracteres")
                End If
            Case Types.CP
                vRevise = New Regex("[0-9]{5}")
                'Check for match
                If Not vRevise.IsMatch(Me.Text) Then
                    'No Match
                    ep.SetError(Me, "El formato de Código Postal es: aaaaa (a es numérico)")
                End If
            Case Types.Email
                ' Anchored; empty text is not flagged here, only by the required check.
                vRevise = New Regex("^([\w-\.]+@([\w-]+\.)+[\w-]{2,4})$")
                'Check for match
                If Not vRevise.IsMatch(Me.Text) Then
                    'No Match
                    If Len(Me.Text.Trim) <> 0 Then
                        ep.SetError(Me, "El formato no corresponde con un correo electrónico válido")
                    End If
                End If
            Case Types.Hora24
                ' Hours 00–23 and minutes 00–59, separated by a colon.
                vRevise = New Regex("(0[0-9]|1[0-9]|2[0123]):(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])")
                'Check for match
                If Not vRevise.IsMatch(Me.Text) Then
                    'No Match
                    ep.SetError(Me, "El formato de la Hora es: hh:mm (hh entre 00 y 23 y mm entre 00 y 59)")
                End If
            Case Types.Porcentaje
                ' Anchored: empty text, one or two digits, or exactly "100" pass; "101" and "5.5"
                ' fail.
                vRevise = New Regex("^((100)|(\d{0,2}))$")
                'Check for match
                If Not vRevise.IsMatch(Me.Text) Then
                    'No Match
                    ep.SetError(Me, "El rango de porcentaje debe estar entre 0 y 100")
                End If

            Case Types.SoloLetras
                ' Letters, Ñ/ñ and whitespace only.
                Dim strPattern As String = "[^A-ZÑa-zñ\s]"
                vRevise = New Regex(strPattern)
                'Check for match
                If vRevise.IsMatch(Me.Text) Or Len(Me.Text) > Me.mSize Then
                    'No Match
                    ep.SetError(Me, "El texto debe ser únicamente de alfabetico, " + _
                    "con un tamaño máximo de " + CStr(Me.MaskSize) + " caracteres")
                End If
            Case Else
        End Select

        ' Runs after the type check, so a blank required field shows "Campo requerido" instead of
        ' a format message.
        If Len(Me.Text.Trim) = 0 And Me.Requerido Then
            ep.SetError(Me, "Campo requerido")
        End If
        ' Applies to every type and overrides earlier messages, so MaskSize must cover the format.
        ' With the default of 10, an 11-digit NSS or an 18-character CURP still fails here.
        If Len(Me.Text) > Me.MaskSize Then
            ep.SetError(Me, "El límite de caracteres permitidos es " + CStr(Me.mSize))
        End If
        'Mayúsculas de las letras alfanuméricas
        If mUpperCase Then
            Me.Text = Me.Text.ToUpper
        End If
        MyBase.OnValidated(e)
    End Sub

    ''' <summary>
    ''' Flags any character that is not a letter or digit and clears the error on a valid one.
    ''' </summary>
    Public Sub NRPMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 _
            Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 _
            Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If
        If Not Char.IsLetterOrDigit(c) Then
            ep.SetError(Me, "El NRP sólo puede tener letras o números")
        Else
            ep.SetError(Me, Nothing)
        End If
    End Sub

    Public Sub SSNMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 _
            Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 _
            Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If
        ' Letters and punctuation are flagged; symbols such as "+" pass. A valid character never
        ' clears the flag, which stays until a control key or validation.
        If Char.IsLetter(c) Or Char.IsPunctuation(c) Then
            ep.SetError(Me, "El número de seguridad social no puede incluir alfanuméricos")
        End If
    End Sub

    Public Sub NumeroMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 _
            Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 _
            Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If
        ' Flags any non-digit and, like SSNMask, never clears on a valid character.
        If Not Char.IsDigit(c) Then
            ep.SetError(Me, "El texto sólo puede incluír dígitos")
        End If
    End Sub

    Public Sub TextoMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 _
            Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 _
            Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If
        ' Flags anything but a letter or digit, including a space.
        If Not Char.IsLetterOrDigit(c) Then
            ep.SetError(Me, "El texto sólo puede ser texto o dígito")
        End If
    End Sub

    Public Sub CurpMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 _
            Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 _
            Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If
        ' A valid character clears the error, so one wrong character followed by a correct one
        ' hides the icon until validation.
        If Not Char.IsLetterOrDigit(c) Then
            ep.SetError(Me, "La CURP sólo puede tener letras o números")
        Else
            ep.SetError(Me, Nothing)
        End If
    End Sub

    Public Sub TelefonoMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 _
            Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 _
            Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If
        ' Only letters are flagged, so digits, dashes and spaces pass.
        If Char.IsLetter(c) Then
            ep.SetError(Me, "El teléfono no puede incluir alfanuméricos")
        End If
    End Sub


End Class
