Imports System.Diagnostics
Imports BELDETOR.Framework.Util
Imports Xunit

Namespace Interfaces

    ''' <summary>
    ''' Interfaces › SINDO (frmMain's opcIntSINDO): the rights-validity check with central (the central
    ''' services stand-in) of the tutors of the enrolled children, against the SQL Server stand-in.
    ''' </summary>
    Public Class SindoTests

        <Fact>
        Public Sub Sindo_TutorDadoDeBajaEnCentral_QuedaSinVigencia()
            ' Runs before any statement below, so every Ejecuta and Sql call in this test uses the
            ' connection it prepares.
            ConexionBd()
            ' Saves the shared static delegation and unit keys so the Finally block can put them
            ' back. Other tests read the same Constants, so leaving "09"/"0001" set would carry
            ' over into them.
            Dim anteriores As String() = {Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad}
            Constants.gsCveDelegacion = "09" : Constants.gsCveNumeroUnidad = "0001"
            ' NSS 23456789017: withdrawn at central (its seed) on 2026-10-31.
            Dim nss As String = "23456789017"
            ' Builds an 18-character CURP: "TZ", then 10 upper-case hex characters from a new
            ' GUID, then "HDFZZZ" (2 + 10 + 6). Each run gets a new child key, so a row left by an
            ' earlier run cannot collide with it.
            Dim curp As String = "TZ" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant() & "HDFZZZ"
            ' Dependent rows go first. The log and room rows are found through the tutor's NSS and
            ' then the child's CURP, then the child, then the insured rows. The unit table and the
            ' year-1996 requests are cleared whole. The same list runs again in Finally.
            Dim limpia As String() = {"delete from unidad", "delete from solicitudes where Anio = 1996", "delete from rre_bitacoravigencia where cCURPNino in (select CURPNino from ninos where NSS = @nss)",
                                      "delete from salasnino where CURPNino in (select CURPNino from ninos where NSS = @nss)", "delete from ninos where NSS = @nss",
                                      "delete from aseguradossindo where NSS = @nss", "delete from asegurados where NSS = @nss"}
            Ejecuta(limpia, "@nss", nss)
            ' Seeds one unit whose keys match the ones just set in Constants, an insured tutor
            ' with status 3, that tutor's child, the child's room, and a 1996 request for the
            ' child. The SQL reads @nss and @curp from the name/value pairs passed after the
            ' statements.
            Ejecuta({"insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Capacidad, CveSubdelegacion) values ('0001', '09', 'G', '01', 'GUARDERIA ORDINARIA 0001', 10, '01')",
                     "insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, Genero, CveEstatus) values (@nss, 'TUTOR', 'SINDO', 'Z', 'M', 3)",
                     "insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, FechaInscripcion, NSS, Genero, CveEstatus) values (@curp, 'NINO', 'SINDO', 'Z', '2024-01-05', '2025-01-06', @nss, 'H', 3)",
                     "insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro) values (@curp, '202501', '01', 'Z91', '0001', '09', '2025-01-06')",
                     "insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision) values (1996, 1, @curp, 3, now())"}, "@nss", nss, "@curp", curp)
            ' The central process is started before the form runs. Finally kills it and waits for
            ' it to exit only when one was returned.
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            Try
                ' Avisos gathers the texts of the messages shown while the click handler runs.
                ' Both objects are disposed before the database is checked.
                Using avisos As New Avisos(), frm As Global.IxdeVio.frmMain = MainIniciado()
                    Llama(frm, "opcIntSINDO_Click")
                    Assert.Contains("La verificación de vigencia de derechos terminó correctamente.", avisos.Textos)
                End Using
                ' Withdrawn more than 28 days ago: status 5, may be withdrawn, SINDO status 2.
                Assert.Equal("5|True|2", CStr(Sql("select CveEstatus || '|' || case when PuedeDarBaja then 'True' else 'False' end || '|' || EstatusSINDO from asegurados where NSS = @p0", nss)))
            Finally
                ' The keys are restored before the cleanup statements run, so a failing delete
                ' cannot leave them changed.
                Constants.gsCveDelegacion = anteriores(0) : Constants.gsCveNumeroUnidad = anteriores(1)
                Ejecuta(limpia, "@nss", nss)
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

    End Class

End Namespace
