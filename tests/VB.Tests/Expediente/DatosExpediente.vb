Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' What the Expediente tests add to DatosCtrlPob (children, rooms, frmMain's menu): the unit row the
''' folios and the central headers read, the relationship catalogue (it reaches a unit from central),
''' and the answers to the modal dialogs the jobs open.
''' </summary>
Friend Module DatosExpediente

    ''' <summary>The unit row (by default 0001 of delegation 09, registered at the central stand-in), when none is there; True when added.</summary>
    Public Function FilaUnidad(Optional ByVal numero As String = "0001", Optional ByVal delegacion As String = "09") As Boolean
        If CLng(Sql("select count(*) from unidad")) > 0 Then Return False
        Sql("insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values (@p0, @p1, 'G', '01', 'GUARDERIA PRUEBA', 10, '01')", numero, delegacion)
        Return True
    End Function

    ''' <summary>
    ''' A child as DatosCtrlPob.Nino writes it, with a CURP and an NSS that pass IxdeVio's field checks
    ''' (letters, birth date 200101, sex; eleven digits with the check digit).
    ''' </summary>
    Public Function NinoValido(ByVal inscripcion As Date) As String
        Dim r As New Random()
        Dim letras As Func(Of Integer, String) = Function(n) New String(Enumerable.Range(0, n).Select(Function(i) ChrW(AscW("A"c) + r.Next(26))).ToArray())
        Dim curp As String = "TZ" & letras(2) & "200101H" & letras(5) & "0" & r.Next(10).ToString()
        Dim nss As String = "9" & r.Next(100000000, 999999999).ToString() & "0"
        nss = nss.Substring(0, 10) & DigitoNss(nss.Substring(0, 10))
        Sql("insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, Genero, CveEstatus) values (@p0, 'TUTORA', 'PRUEBA', 'Z', 'M', 3)", nss)
        Sql("insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, FechaInscripcion, NSS, Genero, CveEstatus) " &
            "values (@p0, 'NINO', 'PRUEBA', 'Z', @p1, @p2, @p3, 'H', 3)", curp, New Date(2020, 1, 1), inscripcion, nss)
        Sql("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro) " &
            "values (@p0, @p1, '01', 'Z91', 'Z999', '99', @p2)", curp, inscripcion.ToString("yyyyMM"), inscripcion)
        Return curp
    End Function

    ''' <summary>The NSS check digit: weights 2,1,2,1... from the right of the first ten digits, digits of each product added.</summary>
    Public Function DigitoNss(ByVal diez As String) As String
        Dim suma As Integer = 0
        For i As Integer = 9 To 0 Step -1
            Dim p As Integer = CInt(diez(i).ToString()) * If((9 - i) Mod 2 = 0, 2, 1)
            suma += p \ 10 + p Mod 10
        Next
        Return ((10 - suma Mod 10) Mod 10).ToString()
    End Function

    ''' <summary>Types into a field and leaves it, as the user does (the field checks itself on leaving).</summary>
    Public Sub Escribe(ByVal frm As Form, ByVal nombre As String, ByVal texto As String)
        Dim campo As Global.IxdeVio.TextValidator = Busca(Of Global.IxdeVio.TextValidator)(frm, nombre)
        campo.Text = texto
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(campo, New Object() {EventArgs.Empty})
    End Sub

    Public Sub Parentescos()
        Sql("insert into parentesco (CveParentesco, Descripcion, AplicaAsegurado, AplicaAutorizado) values " &
            "('01', 'PADRE', true, true), ('02', 'MADRE', true, true), ('03', 'ABUELO(A)', false, true) on conflict do nothing")
    End Sub

    ''' <summary>frmMain's handler when it is built (frmMain.Menus.vb may still be out), else the same steps.</summary>
    Public Function AbreMenu(Of T As {Form, New})(ByVal main As Global.IxdeVio.frmMain, ByVal handler As String) As T
        If main.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing Then Return AbreDesdeMenu(Of T)(main, handler)
        If Not main.Visible Then main.Show()
        Dim frm As New T()
        frm.MdiParent = main
        frm.Show()
        Return frm
    End Function

    ''' <summary>Answers Yes to a Yes/No message box and keeps its text.</summary>
    Public Function Si(ByVal dialogos As Avisos, ByVal f As Form) As Boolean
        Dim texto As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If texto Is Nothing Then Return False
        Dim botones As FieldInfo = f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance)
        If botones Is Nothing OrElse CType(botones.GetValue(f), MessageBoxButtons) <> MessageBoxButtons.YesNo Then Return False
        dialogos.Textos.Add(CStr(texto.GetValue(f)))
        f.DialogResult = DialogResult.Yes
        Return True
    End Function

    ''' <summary>
    ''' The job's Yes/No questions answered Sí, and llena run once on the first modal form of type T, which
    ''' the Avisos leave open until llena ends (and close after if it still stands). The answer tells
    ''' whether the form was seen.
    ''' </summary>
    Public Function LlenaUnaVez(Of T As Form)(ByVal dialogos As Avisos, ByVal llena As Action(Of Form)) As Func(Of Boolean)
        Dim visto As Boolean = False
        Dim hecho As Boolean = False
        dialogos.Responde = Function(f As Form)
                                If Si(dialogos, f) Then Return True
                                If Not TypeOf f Is T Then Return False
                                If Not visto Then
                                    visto = True
                                    f.BeginInvoke(New Action(Sub()
                                                                 Try
                                                                     llena(f)
                                                                 Finally
                                                                     hecho = True
                                                                 End Try
                                                             End Sub))
                                End If
                                Return Not hecho
                            End Function
        Return Function() visto
    End Function

End Module
