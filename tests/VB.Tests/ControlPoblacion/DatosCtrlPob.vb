Imports System.Data.SqlClient
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' What the Control de Población and Bajas tests share: children written as enrolment leaves them
''' (child, insured person, room Z91 of unit Z999, shift 01 as DBConfig's setup makes it), removed after; the forms opened by frmMain's
''' menu handlers.
''' </summary>
Friend Module DatosCtrlPob

    Public Function Sql(ByVal texto As String, ParamArray valores As Object()) As Object
        Using cn As New SqlConnection("Server=127.0.0.1," & Puerto() & ";Database=BDSIAG;User ID=sa;Password=sa")
            cn.Open()
            Using cmd As New SqlCommand(texto, cn)
                For i As Integer = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, valores(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The unit of the test rooms, as log-in leaves it in Constants.</summary>
    Public Sub Unidad()
        ConexionBd()
        BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad = "Z999"
        BELDETOR.Framework.Util.Constants.gsCveDelegacion = "99"
        Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima) " &
            "values ('Z91', 'SALA PRUEBA Z', 0, 'M', 71, 'M') on conflict do nothing")
        Sql("insert into turno (CveTurno, Descripcion) select '01', 'MATUTINO' where not exists (select 1 from turno where CveTurno = '01')")
        Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad) values ('Z91', 'Z999', '99', 10) on conflict do nothing")
    End Sub

    ''' <summary>A child enrolled on inscripcion in room Z91, shift 01, with its insured holder.</summary>
    Public Function Nino(ByVal inscripcion As Date, Optional ByVal nombre As String = "NINO") As String
        Dim curp As String = "TZ" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant() & "HDFZZZ"
        Dim nss As String = "9" & curp.Substring(2, 10)
        Sql("insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, Genero, CorreoElectronico, CveEstatus) values (@p0, 'TUTORA', 'PRUEBA', 'Z', 'M', 'tutora@prueba.mx', 3)", nss)
        Sql("insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, FechaInscripcion, NSS, Genero, CveEstatus) " &
            "values (@p0, @p1, 'PRUEBA', 'Z', @p2, @p3, @p4, 'H', 3)", curp, nombre, inscripcion.AddYears(-2), inscripcion, nss)
        Sql("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro) " &
            "values (@p0, @p1, '01', 'Z91', 'Z999', '99', @p2)", curp, inscripcion.ToString("yyyyMM"), inscripcion)
        Return curp
    End Function

    ''' <summary>An authorised person of the child with an active credential (status 6); returns its key.</summary>
    Public Function Autorizado(ByVal curp As String) As String
        Dim cve As String = "ZA" & curp.Substring(2, 10)
        Sql("insert into personasautorizadas (CvePersonaAutorizada, Nombre, ApellidoPaterno, ApellidoMaterno) values (@p0, 'ABUELA', 'PRUEBA', 'Z')", cve)
        Sql("insert into ninosresponsable (CURPNino, CvePersonaAutorizada, CveParentesco) values (@p0, @p1, '01')", curp, cve)
        Sql("insert into credenciales (CURPNino, Folio, CveEstatus, CveTipoPersona) values (@p0, 2, 6, 2)", curp)
        Sql("insert into credencialresponsable (Folio, CURPNino, CvePersonaAutorizada) values (2, @p0, @p1)", curp, cve)
        Return cve
    End Function

    Public Sub Borra(ByVal curp As String)
        For Each tabla As String In {"asistenciaspersonasaut", "asistencias", "justificaciones", "bajas", "salasnino", "credencialresponsable", "credenciales", "ninosresponsable"}
            Sql("delete from " & tabla & " where CURPNino = @p0", curp)
        Next
        Sql("delete from personasautorizadas where CvePersonaAutorizada = @p0", "ZA" & curp.Substring(2, 10))
        Sql("delete from asegurados where NSS in (select NSS from ninos where CURPNino = @p0)", curp)
        Sql("delete from ninos where CURPNino = @p0", curp)
    End Sub

    ''' <summary>The last weekday before today.</summary>
    Public Function DiaHabil() As Date
        Dim d As Date = Date.Today.AddDays(-1)
        Do While d.DayOfWeek = DayOfWeek.Saturday Or d.DayOfWeek = DayOfWeek.Sunday
            d = d.AddDays(-1)
        Loop
        Return d
    End Function

    ''' <summary>Runs frmMain's menu handler and returns the form it opened.</summary>
    Public Function AbreDesdeMenu(Of T As Form)(ByVal main As Global.IxdeVio.frmMain, ByVal handler As String) As T
        If Not main.Visible Then main.Show()
        main.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, New Object() {main, EventArgs.Empty})
        Dim frm As T = main.MdiChildren.OfType(Of T)().LastOrDefault()
        If frm Is Nothing Then frm = Application.OpenForms.OfType(Of T)().Last()
        Return frm
    End Function

End Module

''' <summary>
''' Closes the modal dialogs the forms open (MsgBox, IxdeVio's frmError with its validation or
''' error text, frmMsgConfirmaAsistencia answered with Confirma) and keeps their texts.
''' </summary>
Friend Class Avisos
    Implements IDisposable
    Public ReadOnly Textos As New List(Of String)
    Public Confirma As Boolean
    ''' <summary>Fills and closes a modal form of the job (True when it took the form).</summary>
    Public Responde As Func(Of Form, Boolean)
    Private WithEvents reloj As New Timer With {.Interval = 100}
    ''' <summary>
    ''' The modal forms seen, disposed once closed while their owner still stands: the program leaves
    ''' them to the finalizer, where Mono's Form.Dispose lays out the gone owner and ends the process.
    ''' </summary>
    Private ReadOnly vistas As New List(Of Form)

    Public Sub New()
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        DisposeCerradas()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal Then Continue For
            If Not vistas.Contains(f) Then vistas.Add(f)
            If Responde IsNot Nothing AndAlso Responde(f) Then Continue For
            Dim texto As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If texto IsNot Nothing Then
                Textos.Add(CStr(texto.GetValue(f)))
            ElseIf TypeOf f Is Global.IxdeVio.frmError Then
                Textos.Add(CType(f, Global.IxdeVio.frmError).ErrorText)
            ElseIf TypeOf f Is Global.IxdeVio.frmMsgConfirmaAsistencia Then
                Textos.Add("confirma")
                Busca(Of Button)(f, If(Confirma, "btnAceptar", "btnCancelar")).PerformClick()
                Continue For
            End If
            f.Close()
        Next
    End Sub

    Private Sub DisposeCerradas()
        For Each f As Form In vistas.Where(Function(v) Not v.Visible AndAlso Not v.IsDisposed AndAlso (v.Owner Is Nothing OrElse Not v.Owner.IsDisposed)).ToList()
            f.Dispose()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
        DisposeCerradas()
    End Sub
End Class
