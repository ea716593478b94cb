Imports System.Diagnostics
Imports System.Windows.Forms
Imports BELDETOR.Framework.Util
Imports Xunit

Namespace Bajas

    ''' <summary>
    ''' Bajas › Registro (frmBajaRegistro): a child's withdrawal, the director's survey it schedules
    ''' (reason 07, change of unit) with its mail record and its sync to central (the central
    ''' services stand-in), and the rules the withdrawal rests on.
    ''' </summary>
    Public Class BajasTests

        ''' <summary>The child's request (status 3, enrolled), which the survey is scheduled for.</summary>
        Private Shared Function Solicitud(ByVal curp As String) As Integer
            Dim folio As Integer = CInt(Sql("select coalesce(max(Folio), 0) + 1 from solicitudes where Anio = 1997"))
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision) values (1997, @p0, @p1, 3, now())", folio, curp)
            Return folio
        End Function

        Private Shared Sub BorraSolicitud(ByVal curp As String)
            Sql("delete from tbl_encbajarespuesta where IdProgramacion in (select p.Id from tbl_encbajaprogramacion p join solicitudes s on s.Anio = p.Anio and s.Folio = p.Folio where s.CURPNino = @p0)", curp)
            Sql("delete from tbl_encbajaprogramacion where (Anio, Folio) in (select Anio, Folio from solicitudes where CURPNino = @p0)", curp)
            Sql("delete from solicitudes where CURPNino = @p0", curp)
        End Sub

        ''' <summary>frmBajaRegistro from the menu with the child consulted and Baja pressed.</summary>
        Private Shared Function Registro(ByVal main As Global.IxdeVio.frmMain, ByVal curp As String) As Global.IxdeVio.frmBajaRegistro
            Dim frm As Global.IxdeVio.frmBajaRegistro = AbreDesdeMenu(Of Global.IxdeVio.frmBajaRegistro)(main, "opcBajasRegistro_Click")
            Busca(Of Global.IxdeVio.TextValidator)(frm, "txtCurp").Text = curp
            Pulsa(frm, "btnConsultar")
            Pulsa(frm, "btnBaja")
            Return frm
        End Function

        <Fact>
        Public Sub Registro_BajaPorCambioDeUnidad_ProgramaLaEncuestaYLaEnviaACentral()
            Unidad()
            Dim anteriores As String() = {Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad, Constants.gsCveLocalidad, Constants.gsCveEsquema}
            ' A unit central knows (its seed), as log-in leaves it in Constants.
            Constants.gsCveDelegacion = "09" : Constants.gsCveNumeroUnidad = "0001" : Constants.gsCveLocalidad = "01" : Constants.gsCveEsquema = "G"
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            Dim dia As Date = DiaHabil()
            Dim curp As String = Nino(dia.AddMonths(-2), "BAJA")
            Dim folio As Integer = Solicitud(curp)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, curp)
                    Assert.Equal("BAJA PRUEBA Z", Busca(Of TextBox)(frm, "txtNombreNino").Text)
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = dia
                    Busca(Of ComboBox)(frm, "cbMotivoBaja").SelectedValue = "07"
                    Pulsa(frm, "btnAceptar")
                    Assert.Empty(dialogos.Textos)
                End Using
                Assert.Equal("07", Sql("select CveMotivoBaja from bajas where CURPNino = @p0", curp))
                Assert.Equal(4, CInt(Sql("select CveEstatus from ninos where CURPNino = @p0", curp)))
                ' The survey is scheduled for the child's request and sent up (no longer pending).
                Assert.False(CBool(Sql("select bEnviar from tbl_encbajaprogramacion where Anio = 1997 and Folio = @p0", folio)))
            Finally
                Constants.gsCveDelegacion = anteriores(0) : Constants.gsCveNumeroUnidad = anteriores(1) : Constants.gsCveLocalidad = anteriores(2) : Constants.gsCveEsquema = anteriores(3)
                BorraSolicitud(curp)
                Borra(curp)
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        <Fact>
        Public Sub Registro_FechaDeBajaIgualALaInscripcion_NoSeRegistra()
            Unidad()
            Dim dia As Date = DiaHabil()
            Dim curp As String = Nino(dia)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmBajaRegistro = Registro(main, curp)
                    Busca(Of DateTimePicker)(frm, "dtBaja").Value = dia
                    Pulsa(frm, "btnAceptar")
                    Assert.Contains("No se puede dar de baja al menor, ya que su fecha de inscripción es igual o posterior a la fecha de baja", dialogos.Textos)
                End Using
                Assert.Equal(0L, CLng(Sql("select count(*) from bajas where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Registro_SinCurp_PideSeleccionarUno()
            Unidad()
            Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                Dim frm As Global.IxdeVio.frmBajaRegistro = AbreDesdeMenu(Of Global.IxdeVio.frmBajaRegistro)(main, "opcBajasRegistro_Click")
                Pulsa(frm, "btnBaja")
                Assert.Contains("Necesitas seleccionar un Curp para desplegar el registro", dialogos.Textos)
                Assert.False(Busca(Of GroupBox)(frm, "gbRegistroBajas").Enabled)
            End Using
        End Sub

    End Class

End Namespace
