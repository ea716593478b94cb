Imports System.Windows.Forms
Imports Xunit
Imports Tipos = DBConfig.TextValidator.Types

''' <summary>TextValidator's masks, checked as the forms check them: HayErrores over the fields' container.</summary>
Public Class TextValidatorTests

    ''' <summary>
    ''' Each case gives a mask, a MaskSize, the text and a fragment of the expected error, or an
    ''' empty string when the field must pass. Every field is required, and the SSN case sized 12
    ''' passes with a leading space.
    ''' </summary>
    <Theory>
    <InlineData(Tipos.CURP, 18, "HEGM220505HDFRMR05", "")>
    <InlineData(Tipos.CURP, 18, "HEGM2205", "El formato de CURP")>
    <InlineData(Tipos.CURP, 10, "HEGM220505HDFRMR05", "El límite de caracteres permitidos es 10")>
    <InlineData(Tipos.SSN, 11, "12345678903", "")>
    <InlineData(Tipos.SSN, 11, "12345678904", "Revise el Dígito Verificador")>
    <InlineData(Tipos.SSN, 12, " 12345678903", "")>
    <InlineData(Tipos.NRP, 11, "12345678903", "")>
    <InlineData(Tipos.NRP, 12, "12345678903X", "El formato de NRP")>
    <InlineData(Tipos.Telefono, 14, "55551234", "El formato de teléfono es xxxx-xxxx-xxxx")>
    <InlineData(Tipos.Email, 30, "correo.mx", "correo electrónico válido")>
    <InlineData(Tipos.Texto, 10, "", "Campo requerido")>
    Public Sub LosCamposRequeridosSeValidanConSuMascara(ByVal tipo As Tipos, ByVal tamano As Short, ByVal texto As String, ByVal mensaje As String)
        ' HayErrores takes the container, as the forms pass theirs, so the field is placed in a
        ' panel.
        Dim panel As New Panel()
        Dim campo As New Global.DBConfig.TextValidator() With {.MaskType = tipo, .MaskSize = tamano, .Requerido = True, .Text = texto}
        panel.Controls.Add(campo)

        Dim aviso As String = campo.HayErrores(panel)

        If mensaje = "" Then
            Assert.Equal("", aviso)
        Else
            ' On error, HayErrores returns a general notice, and the field's ErrorProvider ep
            ' holds the detail, which is matched by fragment.
            Assert.StartsWith("Incidencia posicione el mouse", aviso)
            Assert.Contains(mensaje, campo.ep.GetError(campo))
        End If
    End Sub

End Class
