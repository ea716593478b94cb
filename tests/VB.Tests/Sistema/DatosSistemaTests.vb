Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace Sistema

    ''' <summary>
    ''' Sistema's unit data (frmGuarderia, against the central services stand-in), fingerprint licence
    ''' (frmRegistrarLicenciaBiometricos), reader (frmSeleccionarScanner) and About (frmAcercade).
    ''' </summary>
    Public Class DatosSistemaTests

        <Fact>
        Public Sub Guarderia_MuestraLaUnidad_YActualizaDesdeCentralConSuHorario()
            ConexionBd()
            ' ArrancaCentral may return Nothing, which the Finally allows for before it kills the
            ' process.
            Dim proceso As Process = AyudaDBConfig.ArrancaCentral()
            ' Replaces every unit with unit 0001 under a local name. The name shown changing after
            ' btnActualizar then proves that the data came from central.
            AccesoTests.Ejecuta("delete from unidad; insert into unidad (CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, Nombre, Directora, Capacidad, CveSubdelegacion) " &
                                "values ('0001', '09', 'G', '01', 'SIN SINCRONIZAR', 'DIRECTORA LOCAL', 1, '01')")
            Try
                Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmGuarderia()
                    frm.Show()
                    Assert.Equal("SIN SINCRONIZAR", Busca(Of TextBox)(frm, "txtNombre").Text)
                    Assert.Equal("DIRECTORA LOCAL", Busca(Of TextBox)(frm, "txtDirectora").Text)
                    Assert.Equal("0001", Busca(Of TextBox)(frm, "txtNumeroUnidad").Text)

                    Pulsa(frm, "btnActualizar")
                    Assert.Contains("Los datos de la guardería se actualizaron", dialogos.Textos)
                    Assert.Equal("GUARDERIA ORDINARIA 0001", Busca(Of TextBox)(frm, "txtNombre").Text)
                    ' The unit's hours as central keeps them (07:00 to 16:00), in the unit's zone.
                    Assert.Equal("07:00 - 16:00", Busca(Of TextBox)(frm, "txtHorario").Text)
                End Using
                ' The ::time casts keep only the time of day, e.g. "07:00:00 16:00:00", so the
                ' hours were also written to unidad and not only shown as "07:00 - 16:00".
                Assert.Equal("07:00:00 16:00:00", AccesoTests.Ejecuta("select HoraEntrada::time || ' ' || HoraSalida::time from unidad"))
            Finally
                AccesoTests.Ejecuta("delete from unidad; delete from salas where CveNumeroUnidad = '0001'")
                ' On a one-line If the colon joins both statements to the If, so Kill and
                ' WaitForExit run only when a process was started. Waiting makes sure the process
                ' is gone before the next test.
                If proceso IsNot Nothing Then proceso.Kill() : proceso.WaitForExit()
            End Try
        End Sub

        <Fact>
        Public Sub Guarderia_SinUnidad_LoAvisa()
            ConexionBd()
            ' With no unit row at all the form has to warn and leave the fields blank.
            AccesoTests.Ejecuta("delete from unidad")
            Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmGuarderia()
                frm.Show()
                Assert.Contains("No se encontraron los datos de la guardería", dialogos.Textos)
                Assert.Equal("", Busca(Of TextBox)(frm, "txtNombre").Text)
            End Using
        End Sub

        <Fact>
        Public Sub Licencia_ExigeAmbasClaves_YLasGuardaSinActivarlas()
            ConexionBd()
            ' Starts from no licence, so the count of 0 after the first press shows that nothing
            ' was saved.
            AccesoTests.Ejecuta("delete from licbiometricos")
            Try
                Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmRegistrarLicenciaBiometricos()
                    frm.Show()
                    ' Only the extractor key is given, so the matcher field must be marked and no
                    ' row stored.
                    Busca(Of Global.IxdeVio.TextValidator)(frm, "txtExtractor").Text = "EXT-123"
                    Pulsa(frm, "btnGuardar")
                    Assert.Equal("Campo requerido", Busca(Of Global.IxdeVio.TextValidator)(frm, "txtMatcher").ep.GetError(Busca(Of Global.IxdeVio.TextValidator)(frm, "txtMatcher")))
                    Assert.Equal(0, CInt(AccesoTests.Ejecuta("select count(*) from licbiometricos")))

                    Busca(Of Global.IxdeVio.TextValidator)(frm, "txtMatcher").Text = "MAT-456"
                    Pulsa(frm, "btnGuardar")
                    Assert.Contains("Se guardaron los datos de la licencia", dialogos.Textos)
                End Using
                ' A new instance reads the keys back from the database, which proves that they
                ' were saved and not just kept on the first form.
                Using frm As New Global.IxdeVio.frmRegistrarLicenciaBiometricos()
                    frm.Show()
                    Assert.Equal("EXT-123", Busca(Of Global.IxdeVio.TextValidator)(frm, "txtExtractor").Text)
                    Assert.Equal("MAT-456", Busca(Of Global.IxdeVio.TextValidator)(frm, "txtMatcher").Text)
                    ' Saving stores the keys but leaves the extractor unchecked.
                    Assert.False(Busca(Of CheckBox)(frm, "chkActivadoExtractor").Checked)
                End Using
            Finally
                AccesoTests.Ejecuta("delete from licbiometricos")
            End Try
        End Sub

        <Fact>
        Public Sub Lector_ListaElLectorConectado_YSinLectorLoAvisa()
            ' Kept so the Finally can restore the variable as it was, unset included.
            Dim anterior As String = Environment.GetEnvironmentVariable("FPScannerImages")
            Dim carpeta As String = Path.Combine(Path.GetTempPath(), "vbtests_lector")
            Directory.CreateDirectory(carpeta)
            Try
                Environment.SetEnvironmentVariable("FPScannerImages", Nothing)
                ' ScannerMan is cleared before each form so that no form reuses a manager from an
                ' earlier form. The later Dispose relies on the first form having created one.
                BELDETOR.Framework.Util.Constants.ScannerMan = Nothing
                Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmSeleccionarScanner()
                    frm.Show()
                    Assert.Equal(0, Busca(Of ListBox)(frm, "lstScanners").Items.Count)
                    Pulsa(frm, "btnAceptar")
                    Assert.True(dialogos.Textos.Exists(Function(t) t.StartsWith("No se detectó ningún lector")))
                End Using

                ' Pointing the variable at an existing folder makes one reader appear in the list.
                Environment.SetEnvironmentVariable("FPScannerImages", carpeta)
                BELDETOR.Framework.Util.Constants.ScannerMan.Dispose()
                BELDETOR.Framework.Util.Constants.ScannerMan = Nothing
                Using frm As New Global.IxdeVio.frmSeleccionarScanner()
                    frm.Show()
                    Dim lista As ListBox = Busca(Of ListBox)(frm, "lstScanners")
                    Assert.Equal(1, lista.Items.Count)
                    Dim lector As String = lista.Items(0).ToString()
                    Pulsa(frm, "btnAceptar")
                    ' ScannerSeleccionado is Shared, so the choice is still there after the form
                    ' has gone.
                    Assert.Equal(lector, Global.IxdeVio.frmSeleccionarScanner.ScannerSeleccionado)
                End Using
            Finally
                ' The manager and the variable are restored even when an assert fails, because
                ' both are global state that other tests read.
                If BELDETOR.Framework.Util.Constants.ScannerMan IsNot Nothing Then BELDETOR.Framework.Util.Constants.ScannerMan.Dispose()
                BELDETOR.Framework.Util.Constants.ScannerMan = Nothing
                Environment.SetEnvironmentVariable("FPScannerImages", anterior)
            End Try
        End Sub

        <Fact>
        Public Sub AcercaDe_MuestraLaVersionDelPrograma()
            Using frm As New Global.IxdeVio.frmAcercade()
                frm.Show()
                Dim v As Version = GetType(Global.IxdeVio.frmMain).Assembly.GetName().Version
                Assert.Equal("Versión " & v.Major & "." & v.Minor, Busca(Of Label)(frm, "lblVersion").Text)
            End Using
        End Sub

    End Class

End Namespace
