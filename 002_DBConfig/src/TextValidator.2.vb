Imports System.Text.RegularExpressions

Imports System.ComponentModel

Public Class TextValidator

    Enum Types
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

    Private mType As Types
    Private mSize As Short = 10
    Private mPattern As String
    Private mUpperCase As Boolean = True
    Private mRequerido As Boolean = False
    Private numChars As Short = 0
    Private BACKSPACE As Short = 9

    Public ep As New ErrorProvider

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.BorderStyle = BorderStyle.FixedSingle
        ' The icon blinks only when the message changes, not when the same error is set again.
        ep.BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
        ep.BlinkRate = 1

    End Sub

    'Set MaskType property to type of masking  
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
        Set(ByVal Value As String)
            mPattern = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed as String but stored as Boolean. Assigning text other than a Boolean value such as
    ''' "True" throws InvalidCastException.
    ''' </summary>
    Public Property UpperCase() As String
        Get
            Return mUpperCase
        End Get
        Set(ByVal Value As String)
            mUpperCase = Value
        End Set
    End Property

    ''' <summary>
    ''' Upper limit on the length of the text for every type, with a default of 10.
    ''' </summary>
    Public Property MaskSize() As Short
        Get
            Return mSize
        End Get
        Set(ByVal Value As Short)
            mSize = Value
        End Set
    End Property

    Public Property Requerido() As Boolean
        Get
            Return mRequerido
        End Get
        Set(ByVal Value As Boolean)
            mRequerido = Value
        End Set
    End Property

    Private Sub QuitaAcentos()
        If Len(Text) > 0 Then
            Text = Replace(Text, "á", "A")
            Text = Replace(Text, "Á", "A")
            Text = Replace(Text, "ä", "A")
            Text = Replace(Text, "Ä", "A")
            Text = Replace(Text, "é", "E")
            Text = Replace(Text, "É", "E")
            Text = Replace(Text, "ë", "E")
            Text = Replace(Text, "Ë", "E")
            Text = Replace(Text, "í", "I")
            Text = Replace(Text, "Í", "I")
            Text = Replace(Text, "ï", "I")
            Text = Replace(Text, "Ï", "I")
            Text = Replace(Text, "ó", "O")
            Text = Replace(Text, "Ó", "O")
            Text = Replace(Text, "ö", "O")
            Text = Replace(Text, "Ö", "O")
            Text = Replace(Text, "ú", "U")
            Text = Replace(Text, "Ú", "U")
            Text = Replace(Text, "ü", "U")
            Text = Replace(Text, "Ü", "U")

        End If
        ' Upper-cases the text when UpperCase is set. Ñ only changes case.
        If mUpperCase Then Text = Text.ToUpper
        ' Assigning Text resets the caret, so it is moved back to the end.
        Me.Select(Len(Text), 0)
    End Sub

    'Calcula el dígito verif del Reg Patronal
    Private Function DigitoVerifRegPatronal(ByVal sRegPatronal As String) As Integer
        Dim i As Integer
        Dim iProducto As Integer
        Dim iDigitoVerif As Integer
        Dim iTotal As Integer
        Dim sLetra As String
        Dim sVal As String = ""
        sLetra = Mid(sRegPatronal, 1, 1)

        iDigitoVerif = Val(Mid(sRegPatronal, Len(sRegPatronal), 1))
        ' A letter from A-Z becomes its code minus 55, so A becomes 10 and Z becomes 35. This
        ' makes the string one digit longer and shifts which positions are doubled. Any other
        ' first character leaves sVal empty and is dropped.
        If IsNumeric(Trim(sLetra)) Then
            sVal = sLetra
        ElseIf Asc(sLetra) > 64 And Asc(sLetra) < 91 Then
            sVal = Trim(Str(Asc(Trim(sLetra)) - 55))
        End If

        'Aquí quitamos el último caracter (el Dígito Verificador)
        'Toma la cadena completa con el primer caracter convertido a número
        'y le quita el último, es decir, el Dígito verificador.
        Dim sRegPatronalCalculo As String

        ' Needs a length of at least 2, because a negative length makes Mid throw.
        sRegPatronalCalculo = Trim(sVal) & Mid(sRegPatronal, 2, Len(sRegPatronal) - 2)
        iTotal = 0
        '   multiplica cada caracter, de derecha a izquierda, alternando por 2 y por 1
        '   y suma los productos para obtener un primer total
        Dim iBandera As Integer
        iBandera = 0
        ' Starting from the rightmost remaining digit, weights alternate 2, 1, 2 and so on.
        ' For "12345678903" the doubled 8 gives 16, which counts as 1+6. The total is 47, so
        ' the result is 3. For "A0000000008" the string becomes "10000000000", the leading 1
        ' is doubled to 2, and the result is 8.
        For i = Len(Trim(sRegPatronalCalculo)) To 1 Step -1
            If iBandera = 0 Then
                iProducto = Val(Mid(sRegPatronalCalculo, i, 1)) * 2
                iBandera = 1
            Else
                iProducto = Val(Mid(sRegPatronalCalculo, i, 1)) * 1
                iBandera = 0
            End If
            '   revisa el producto obtenido, tiene mas de un caracter (si es mayor de 9)?
            '   suma cada uno de los caracteres que se obtuvieron del producto para
            '   formar la suma parcial, si solo tiene un caracter el producto, este se le suma
            If iProducto > 9 Then
                iTotal = iTotal + Val(Mid(Trim(Str(iProducto)), 1, 1))
                iTotal = iTotal + Val(Mid(Trim(Str(iProducto)), 2, 1))
            Else
                iTotal = iTotal + iProducto
            End If
        Next

        If Mid(Trim(iTotal), Len(Trim(iTotal)), 1) = "0" Then
            '   si el ultimo caracter de la suma parcial es cero, significa que el digito
            '   verificador del nss que estamos validando es tambien, cero
            iProducto = Val(Mid(Trim(iTotal), Len(Trim(iTotal)), 1))
        Else
            '   si el ultimo caracter de la suma parcial trae uno o algún otro número, diferente de cero
            '   este se resta de 10 y el resultado es el
            '   digito verificador.
            iProducto = 10 - Mid(Trim(iTotal), Len(Trim(iTotal)), 1)
        End If
        Return iProducto
    End Function

    'Caso especial de limpiar error en el textbox.
    Public Sub LimpiaErrores(ByVal ctrl As Control)
        Dim s As String = ""
        Dim msg As String = ""
        ' Clears only the controls inside ctrl, recursively, and not ctrl itself.
        For Each c As Control In ctrl.Controls
            If TypeOf c Is TextValidator Then
                Dim txtC As TextValidator = CType(c, TextValidator)
                txtC.ep.SetError(txtC, Nothing)
            End If
            If c.Controls.Count > 0 Then LimpiaErrores(c)
        Next
    End Sub

    ''' <summary>
    ''' Returns an empty string when no nested TextValidator has an error. Otherwise it returns
    ''' one fixed notice, not the individual messages.
    ''' </summary>
    Public Function HayErrores(ByVal ctrl As Control) As String
        Dim s As String = RevisaErrores(ctrl)
        If s.Trim <> "" Then
            Return "Incidencia posicione el mouse sobre el ícono rojo que aprece a un lado de los campos que tienen error para ver la descripción."
        Else
            Return ""
        End If
    End Function

    Private Function RevisaErrores(ByVal ctrl As Control) As String

        Dim s As String = ""
        Dim msg As String = ""
        For Each c As Control In ctrl.Controls
            If TypeOf c Is TextValidator Then
                Dim txtC As TextValidator = CType(c, TextValidator)
                ' Only required fields are re-validated here. The others report whatever
                ' message was last set on them.
                If txtC.Requerido Then
                    txtC.OnValidated(New EventArgs)
                End If
                msg = CType(c, TextValidator).ep.GetError(CType(c, TextValidator))

                If msg.Trim <> "" Then
                    s &= msg & vbCrLf
                End If

            End If
            ' A nested container adds the fixed notice from HayErrores rather than its own
            ' messages. The caller only tests for emptiness, so the result is the same.
            If c.Controls.Count > 0 Then s &= HayErrores(c)
        Next
        Return s
    End Function

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ch As Char = e.KeyChar
        numChars = Text.Trim.Length

        ' True for control keys, and for these the icon is cleared. Every other key reaches the
        ' mask routines. The key is never rejected, because e.Handled is not set.
        If Char.IsControl(ch) Then
            ep.SetError(Me, Nothing)
        Else
            ' NRP, Texto and the other types get no per-key check.
            Select Case mType
                Case Types.SSN
                    SSNMask(ch)
                Case Types.CURP
                    CurpMask(ch)
                Case Types.Numero
                    NumeroMask(ch)
                Case Types.Telefono
                    TelefonoMask(ch)
            End Select
        End If
        MyBase.OnKeyPress(e)
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the control and again from RevisaErrores. QuitaAcentos runs
    ''' first, so every check below sees text without accents, upper-case when UpperCase is set.
    ''' DigitoVerifRegPatronal relies on that, because it only maps a first letter in the range A-Z.
    ''' </summary>
    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        Dim strurl As TextValidator = New TextValidator

        QuitaAcentos()

        ' Clears the previous message before re-checking. The ErrorProvider keeps one message
        ' per control, so the last SetError call below is the one shown.
        ep.SetError(Me, Nothing)
        Select Case mType
            Case Types.SSN
                ' IsMatch is unanchored, so it passes when eleven digits appear anywhere in
                ' the text.
                Dim reg As Regex = New Regex("\d{11}")
                If Not reg.IsMatch(Text) Then
                    ep.SetError(Me, "El formato de SSN es: xxxxxxxxxxx")
                Else
                    Dim iDigitoVerificador As Double
                    Dim i As Integer, iProducto As Integer, iTotal As Integer
                    iDigitoVerificador = Val(Mid(Trim(Text), Len(Trim(Text)), 1))
                    iTotal = 0
                    Dim iBandera As Integer
                    iBandera = 0
                    ' Weights run from the second-to-last digit leftwards, starting with 2.
                    ' For "12345678903" the sum is 47, so the expected digit is 10 - 7 = 3,
                    ' which matches.
                    For i = Len(Trim(Text)) - 1 To 1 Step -1
                        If iBandera = 0 Then
                            iProducto = Val(Mid(Trim(Text), i, 1)) * 2
                            iBandera = 1
                        Else
                            iProducto = Val(Mid(Trim(Text), i, 1)) * 1
                            iBandera = 0
                        End If
                        If iProducto > 9 Then
                            iTotal = iTotal + Val(Mid(Trim(Str(iProducto)), 1, 1))
                            iTotal = iTotal + Val(Mid(Trim(Str(iProducto)), 2, 1))
                        Else
                            iTotal = iTotal + iProducto
                        End If
                    Next
                    ' Only the last digit of the total counts, so this is (10 - total mod 10)
                    ' mod 10.
                    If Mid(Trim(iTotal), Len(Trim(iTotal)), 1) = "0" Then
                        iProducto = Val(Mid(Trim(iTotal), Len(Trim(iTotal)), 1))
                    Else
                        iProducto = 10 - Mid(Trim(iTotal), Len(Trim(iTotal)), 1)
                    End If
                    If iDigitoVerificador <> iProducto Then
                        ep.SetError(Me, "El Número de Seguridad Social es inválido. Revise el Dígito Verificador")
                    End If
                End If
            Case Types.CURP
                Dim sPatron As String = "[A-Za-z]{4}[0-9]{6}[HM]{1}[A-Za-z]{5}[A-Za-z0-9]{1}[0-9]{1}"
                Dim reg As Regex = New Regex(sPatron)
                ' El formato CURP es: XXXX999999SXXXXXX9 (9 es numérico, X alfabético y S una letra entre h y m para especificar el sexo)
                If Not reg.IsMatch(Text) Then
                    ep.SetError(Me, "El formato de CURP es: XXXX999999SXXXXXX9 (9 es numérico, X alfabético y S una letra entre h y m para especificar el sexo)")
                End If
            Case Types.NRP ' El formato NRP es: xaaaaaaaaaa (a es numérico y x alfanumérico) 
                Dim spatron As String = "[A-Za-z0-9][0-9]{10}"
                Dim reg As Regex = New Regex(spatron)
                If Not reg.IsMatch(Text) Then
                    ep.SetError(Me, "El formato de NRP es: xaaaaaaaaaa (a es numérico y x alfanumérico)")
                Else
                    'Revisamos el dígito verificador:
                    If Mid(Text, 1, 1) = "0" AndAlso Mid(Text, 2, 2) < 10 Then   '10 Numerico, en el segundo digito.
                        ep.SetError(Me, "El formato de Número de Registro Patronal es incorrecto")
                    End If
                    ' Uses the text from QuitaAcentos, upper-case when UpperCase is set, so a
                    ' leading letter is mapped to a number.
                    If DigitoVerifRegPatronal(Text) <> Val(Mid(Text, Len(Text), 1)) Then
                        ep.SetError(Me, "Aviso en el dígito verificador del Número de Registro Patronal")
                    End If
                End If
            Case Types.Telefono
                ' El formato de teléfono es xxxx-xxxx-xxxx
                Dim reg As Regex = New Regex("\d{4}-\d{4}-\d{4}")
                If Not reg.IsMatch(Text) Then
                    ep.SetError(Me, "El formato de teléfono es xxxx-xxxx-xxxx")
                End If
            Case Types.Otro
                ' Pattern must be set before validating an Otro field, because Regex throws
                ' ArgumentNullException for Nothing.
                Dim reg As Regex = New Regex(mPattern)
                If Len(Text) <= mSize Then
                    If Not reg.IsMatch(Text) Then
                        ep.SetError(Me, "El formato no es el adecuado")
                    End If
                Else
                    ep.SetError(Me, "El tamaño del campo no puede ser superior a " & mSize)
                End If
            Case Types.Texto
                ' Matches any character outside the allowed set, so a match means an error.
                ' Empty text passes.
                Dim sPatron As String = "[^A-ZÑa-zñ0-9 ./,-]"
                Dim reg As Regex = New Regex(sPatron)
                If reg.IsMatch(Text) Or Len(Text) > mSize Then
                    ep.SetError(Me, "El texto debe ser únicamente de alfanuméricos, con un tamaño máximo de " & MaskSize & " caracteres")
                End If
            Case Types.Numero
                Dim reg As Regex = New Regex("[^0-9]")
                If reg.IsMatch(Text) Or Len(Text) > mSize Then
                    ep.SetError(Me, "El texto debe ser únicamente de numéricos, con un tamaño máximo de " & MaskSize & " caracteres")
                End If
            Case Types.NumDecimal
                Dim reg As Regex = New Regex("[^0-9.]")
                If reg.IsMatch(Text) Or Len(Text) > mSize Then
                    ep.SetError(Me, "El texto debe ser únicamente de numéricos, sin caracteres especiales y con un tamaño máximo de " & MaskSize & " caracteres")
                End If
            Case Types.CP
                Dim reg As Regex = New Regex("^[0-9]{5}$")
                If Not reg.IsMatch(Text) Then
                    ep.SetError(Me, "El formato de Código Postal es: aaaaa (a es numérico)")
                End If
            Case Types.Email
                Dim reg As Regex = New Regex("^\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*$")
                If Not reg.IsMatch(Text) Then
                    ' Empty text gets no format error here.
                    If Len(Text.Trim) <> 0 Then
                        ep.SetError(Me, "El formato no corresponde con un correo electrónico válido")
                    End If
                End If
            Case Types.Hora24
                ' The minute alternatives together cover 00 to 59.
                Dim reg As Regex = New Regex("^(0[0-9]|1[0-9]|2[0123]):(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])$")
                If Not reg.IsMatch(Text) Then
                    ep.SetError(Me, "El formato de la Hora es: hh:mm (hh entre 00 y 23 y mm entre 00 y 59)")
                End If
        End Select

        ' Runs after the type checks, so "Campo requerido" replaces any format message. It is
        ' also the only error an empty Email field can get.
        If Len(Text.Trim) = 0 And Requerido Then
            ep.SetError(Me, "Campo requerido")
        End If
        ' Applies to every type, and its message replaces any earlier one. With the default
        ' MaskSize of 10, an 18-character CURP, an 11-digit SSN or NRP and a 14-character
        ' phone always fail here unless MaskSize is raised.
        If Len(Text) > MaskSize Then
            ep.SetError(Me, "El límite de caracteres permitidos es " & MaskSize)
        End If
        If mUpperCase Then
            Text = Text.ToUpper
        End If
        MyBase.OnValidated(e)
    End Sub

    Public Sub NRPMask(ByVal c As Char)
        ' Returns before touching the icon, so the current message stays as it is.
        If Char.GetNumericValue(c) = 3 Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If

        If Char.IsLetterOrDigit(c) = False Then
            ep.SetError(Me, "El NRP sólo puede tener letras o números")
        Else
            ep.SetError(Me, Nothing)
        End If
    End Sub

    Public Sub SSNMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If

        If Char.IsLetter(c) Or Char.IsPunctuation(c) Then
            ep.SetError(Me, "El número de seguridad social no puede incluir alfanuméricos")
        End If
    End Sub

    Public Sub NumeroMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If

        If Char.IsDigit(c) = False Then
            ep.SetError(Me, "El texto sólo puede incluír dígitos")
        End If
    End Sub

    Public Sub TextoMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If

        If Char.IsLetterOrDigit(c) = False Then
            ep.SetError(Me, "El texto sólo puede ser texto o dígito")
        End If
    End Sub


    Public Sub CurpMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If

        If Char.IsLetterOrDigit(c) = False Then
            ep.SetError(Me, "La CURP sólo puede tener letras o números")
        Else
            ep.SetError(Me, Nothing)
        End If
    End Sub

    Public Sub TelefonoMask(ByVal c As Char)
        If Char.GetNumericValue(c) = 3 Or Char.GetNumericValue(c) = 22 _
            Or Char.GetNumericValue(c) = 24 Or Char.GetNumericValue(c) = 26 Then
            Exit Sub
        End If

        If Char.IsLetter(c) Then
            ep.SetError(Me, "El teléfono no puede incluir alfanuméricos")
        End If
    End Sub

End Class
