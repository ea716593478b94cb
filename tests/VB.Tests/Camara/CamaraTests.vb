Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

Namespace Camara

    ''' <summary>
    ''' The camera: the one chosen in frmConfigCamara is the one frmCamara opens; a photo taken in
    ''' frmCamara is assigned to the form that opened it and stored with its record.
    ''' </summary>
    Public Class CamaraTests

        <Fact>
        Public Sub ConfigCamara_GuardaLaCamaraQueAbreFrmCamara()
            PreparaCamara()
            ' Presets deviceIndex to 5, so reading 0 afterwards proves that choosing the camera
            ' wrote it.
            Registry.SetValue(LlaveCamara, "deviceIndex", 5, RegistryValueKind.DWord)
            Using dialogos As New Dialogos()
                EligeCamara()
                Assert.Contains("La cámara y su configuración para BELDETOR SmartClient se guardó correctamente.", dialogos.Textos)
            End Using
            Assert.Contains("<indice>0</indice>", File.ReadAllText(Path.Combine(Application.StartupPath, "ConfigCamara.xml")))
            ' The registry returns a boxed Integer, compared to 0.
            Assert.Equal(0, Registry.GetValue(LlaveCamara, "deviceIndex", Nothing))
            ' The saved frame size matches the 320x240 image the camera shows.
            Assert.Equal(CInt(Global.IxdeVio.SIAGvideo.FrameSizes.S320x240), Registry.GetValue(LlaveCamara, "frameSize", Nothing))
        End Sub

        <Fact>
        Public Sub Credencial_LaFotoTomadaSeGuardaAlImprimirYSeLeeDeNuevo()
            PreparaCamara()
            ConexionBd()
            Const curp As String = "CAMF200101HDFRTS01"
            Const nss As String = "20200000101"
            ' Descriptions are matched by the CURP as a prefix, so every log row about this child
            ' is removed.
            Dim borra As String() = {"delete from credenciales where CURPNino = @p0", "delete from ninos where CURPNino = @p0",
                                     "delete from asegurados where NSS = @p1", "delete from bitacora where Descripcion like @p0 || '%'"}
            ' Concat runs the deletes before the inserts, clearing leftovers of an earlier run;
            ' each statement gets the CURP as @p0 and the NSS as @p1.
            For Each sql As String In borra.Concat({"insert into asegurados (NSS, ApellidoPaterno, ApellidoMaterno, Nombre, CveEstatus) values (@p1, 'LOPEZ', 'RUIZ', 'ANA', 3)",
                                       "insert into ninos (CURPNino, ApellidoPaterno, ApellidoMaterno, Nombre, NSS, CveEstatus) values (@p0, 'LOPEZ', 'RUIZ', 'LUIS', @p1, 3)",
                                       "insert into credenciales (CURPNino, Folio, PuedeImprimirse, CveEstatus, CveTipoPersona) values (@p0, 1, true, 7, 1)"})
                Consulta(sql, curp, nss)
            Next
            Try
            Using dialogos As New Dialogos()
                EligeCamara()
                Dim impresion As Object = Forma("frmImpresionCredencial")
                impresion.Curp = curp
                impresion.CveTipoPersona = 1
                impresion.NSSCvePersonaAutorizada = nss
                ' 1S is a Short literal for the Short property.
                impresion.Folio = 1S
                impresion.setNomPersona("ADMINISTRADOR")
                impresion.Show()
                ' No photo before the camera is used.
                Assert.Null(impresion.pbFotoCredencial.Image)
                TomaYAsigna(impresion)
                Assert.NotNull(impresion.pbFotoCredencial.Image)
                ' The print is stored before the card goes to the printer (none here).
                Pulsa(impresion, "btnImprimir")
                ' Printing closes and disposes the form.
                Assert.True(impresion.IsDisposed)
            End Using

            ' After printing the card may not be printed again, and its status moves from 7 to 6,
            ' read back as a Short.
            Assert.Equal(False, Consulta("select PuedeImprimirse from credenciales where CURPNino = @p0 and Folio = 1", curp))
            Assert.Equal(6S, Consulta("select CveEstatus from credenciales where CURPNino = @p0 and Folio = 1", curp))
            ' The photo is stored as bytes on the insured person's row.
            Assert.NotNull(TryCast(Consulta("select Foto from asegurados where NSS = @p1", curp, nss), Byte()))
            Using dialogos As New Dialogos()
                Dim otra As Object = Forma("frmImpresionCredencial")
                otra.Curp = curp
                otra.CveTipoPersona = 1
                otra.Folio = 1S
                otra.Show()
                Dim foto As Bitmap = otra.pbFotoCredencial.Image
                ' Read back, the photo is the 100x110 area cut from the camera image.
                Assert.Equal(New Size(100, 110), foto.Size)
                otra.Close()
            End Using
            Finally
                ' The enrolled child would stay in the rights alarm's list of the tests that follow.
                For Each sql As String In borra
                    ' Runs the same deletes as the setup, whether the test passed or failed.
                    Consulta(sql, curp, nss)
                Next
            End Try
        End Sub

        <Fact>
        Public Sub Autorizado_LaFotoTomadaSeGuardaConLaPersonaYSeLeeDeNuevo()
            PreparaCamara()
            ConexionBd()
            Const clave As String = "CAMARA0001"
            ' Deletes any leftover person with this key, then inserts it fresh.
            For Each sql As String In {"delete from personasautorizadas where CvePersonaAutorizada = @p0",
                                       "insert into personasautorizadas (CvePersonaAutorizada, CURP, ApellidoPaterno, ApellidoMaterno, Nombre, Calle, NumeroExterior, Colonia, CodigoPostal, CveEntidadFederativa) " &
                                       "values (@p0, 'GARM800101MDFRRR01', 'GARCIA', 'MORA', 'MARIA', 'REFORMA', '10', 'CENTRO', '06000', 9)"}
                Consulta(sql, clave)
            Next
            Try
            Using dialogos As New Dialogos()
                EligeCamara()
                Dim detalle As Object = Forma("frmDetalleAutorizado")
                detalle.sCvePersonaAutorizada = clave
                detalle.Show()
                Assert.Null(Busca(Of PictureBox)(detalle, "picAutorizado").Image)
                TomaYAsigna(detalle)
                ' Assigning the photo sets the flag that makes Aceptar store it.
                Assert.True(detalle.bModFotoAutorizado)
                Pulsa(detalle, "btnAceptar")
                ' The recorded messages are joined into the failure text, showing why the form
                ' stayed open.
                Assert.True(detalle.IsDisposed, String.Join(" | ", dialogos.Textos))
            End Using

            Using dialogos As New Dialogos()
                Dim otro As Object = Forma("frmDetalleAutorizado")
                otro.sCvePersonaAutorizada = clave
                otro.Show()
                Dim foto As Bitmap = Busca(Of PictureBox)(otro, "picAutorizado").Image
                ' The stored photo is read back at the 100x110 cut size.
                Assert.Equal(New Size(100, 110), foto.Size)
                otro.Close()
            End Using
            Finally
                ' Removes the person even if an assert failed.
                Consulta("delete from personasautorizadas where CvePersonaAutorizada = @p0", clave)
            End Try
        End Sub

    End Class

End Namespace
