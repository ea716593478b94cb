Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

Namespace Expediente

    ''' <summary>
    ''' A child's authorised persons (frmListaAutorizadosMenor, opened by the child's record, and
    ''' frmAutorizadosParentesco): added with a credential still to be issued, removed, at most three,
    ''' a linked person's detail reopened when modifying; a new person registered from the menu
    ''' (frmDetalleAutorizado).
    ''' </summary>
    Public Class AutorizadosTests

        Private Shared Function Lista(ByVal curp As String) As Global.IxdeVio.frmListaAutorizadosMenor
            Dim frm As New Global.IxdeVio.frmListaAutorizadosMenor()
            frm.sCURPMenor = curp
            frm.sNombreMenor = "NINO PRUEBA Z"
            frm.sParentescoNinoSeleccionado = "02"
            frm.Show()
            Return frm
        End Function

        Private Shared Function Filas(ByVal grid As DataGridView) As Integer
            Return grid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow)
        End Function

        ''' <summary>
        ''' Seeds a person who is not yet linked to the child, links them through the kinship dialog
        ''' with key "03", and checks the grid, the ninosresponsable row and the pending credential.
        ''' It then removes the link from the grid and checks that no ninosresponsable row is left
        ''' for the child.
        ''' </summary>
        <Fact>
        Public Sub Autorizado_SeAgregaConSuCredencial_YSeQuita()
            Unidad()
            Parentescos()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            ' Characters 2 to 11 of the child's CURP follow "ZB", so the key changes with each
            ' generated child; for a CURP beginning "ABCDEFGHIJKLM" the key is "ZBCDEFGHIJKL". A
            ' CURP shorter than 12 characters would make Substring throw.
            Dim cve As String = "ZB" & curp.Substring(2, 10)
            Sql("insert into personasautorizadas (CvePersonaAutorizada, Nombre, ApellidoPaterno, ApellidoMaterno) values (@p0, 'ABUELO', 'PRUEBA', 'Z')", cve)
            ' The kinship dialog is filled and submitted only the first time the callback sees it;
            ' later calls for the same form return True without repeating the steps.
            Dim atendidas As New HashSet(Of Form)
            Try
                Using dialogos As New Avisos()
                    dialogos.Responde = Function(f As Form)
                                            ' When Si returns True, handling stops here, before
                                            ' any other check.
                                            If Si(dialogos, f) Then Return True
                                            If atendidas.Contains(f) Then Return True
                                            If Not TypeOf f Is Global.IxdeVio.frmAutorizadosParentesco Then Return False
                                            atendidas.Add(f)
                                            Dim parentesco As ComboBox = Busca(Of ComboBox)(f, "cbParentesco")
                                            ' The offered kinship keys are recorded as one
                                            ' comma-joined entry before any message from the add
                                            ' or the removal, which is why the asserts read them
                                            ' from Textos(0) and the removal prompt from
                                            ' Textos(1).
                                            dialogos.Textos.Add(String.Join(",", parentesco.Items.Cast(Of BELDETOR.Dto.ParentescoDto)().Select(Function(p) p.sCveParentesco)))
                                            Busca(Of ComboBox)(f, "cbAutorizados").SelectedValue = cve
                                            ' "03" is the kinship that the database assert later
                                            ' reads back from ninosresponsable.
                                            parentesco.SelectedValue = "03"
                                            ' BeginInvoke posts the press to the dialog's message
                                            ' queue, so it runs after this callback has returned
                                            ' rather than inside it.
                                            f.BeginInvoke(New Action(Sub() Pulsa(f, "btnAgregar")))
                                            Return True
                                        End Function
                    Using frm As Global.IxdeVio.frmListaAutorizadosMenor = Lista(curp)
                        ' Add opens the kinship dialog, and the callback completes it, so the grid
                        ' is expected to hold the new person when this call returns.
                        Pulsa(frm, "btnAgregar")
                        Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgAutorizados")
                        Assert.Equal(cve, CStr(grid(0, 0).Value))
                        Assert.Equal("03", CStr(Sql("select CveParentesco from ninosresponsable where CURPNino = @p0 and CvePersonaAutorizada = @p1", curp, cve)))
                        ' The link must also have produced a credential for the child with
                        ' CveTipoPersona 2 and CveEstatus 0, joined to credencialresponsable on
                        ' CURP and folio, whose responsible is the seeded person.
                        Assert.Equal(cve, CStr(Sql("select r.CvePersonaAutorizada from credenciales c join credencialresponsable r on r.CURPNino = c.CURPNino and r.Folio = c.Folio " &
                                                   "where c.CURPNino = @p0 and c.CveTipoPersona = 2 and c.CveEstatus = 0", curp)))

                        ' Making a cell of row 0 current is what tells btnEliminar which row to
                        ' remove.
                        grid.CurrentCell = grid(1, 0)
                        Pulsa(frm, "btnEliminar")
                        Assert.Equal(0, Filas(grid))
                    End Using
                    ' The tutor is the mother (02): only father (01) and the others are offered.
                    Assert.Contains("01", dialogos.Textos(0).Split(","c))
                    Assert.DoesNotContain("02", dialogos.Textos(0).Split(","c))
                    Assert.StartsWith("Eliminar a ", dialogos.Textos(1))
                End Using
                ' This is checked after the forms are closed, and it confirms that the removal
                ' deleted the link in the database as well as the grid row.
                Assert.Equal(0L, CLng(Sql("select count(*) from ninosresponsable where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
                ' The person row was inserted directly by this test, so it is deleted here
                ' separately from the child's cleanup.
                Sql("delete from personasautorizadas where CvePersonaAutorizada = @p0", cve)
            End Try
        End Sub

        ''' <summary>
        ''' Starts from a person who is already linked with key "03" and has a 100×110 photo. Modify
        ''' opens the kinship dialog, whose btnBuscaFolio opens the person's detail. The test checks
        ''' the name and photo size shown in the detail, and the person selected in the dialog after
        ''' the detail closes.
        ''' </summary>
        <Fact>
        Public Sub Autorizado_AlModificar_SuDetalleSeReabreConNombreYFoto()
            Unidad()
            Parentescos()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Dim cve As String = "ZB" & curp.Substring(2, 10)
            Dim foto As New IO.MemoryStream()
            Using bmp As New System.Drawing.Bitmap(100, 110)
                ' A blank bitmap saved as JPEG keeps its 100×110 pixel size, and that size is
                ' compared with the image shown in the detail.
                bmp.Save(foto, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Using
            Sql("insert into personasautorizadas (CvePersonaAutorizada, Nombre, ApellidoPaterno, ApellidoMaterno, Foto) values (@p0, 'ABUELO', 'PRUEBA', 'Z', @p1)", cve, foto.ToArray())
            ' The direct insert gives the list a row to select before Modify is pressed.
            Sql("insert into ninosresponsable (CURPNino, CvePersonaAutorizada, CveParentesco) values (@p0, @p1, '03')", curp, cve)
            Dim atendidas As New HashSet(Of Form)
            Dim nombre As String = Nothing
            Dim tamano As System.Drawing.Size
            Dim elegido As String = Nothing
            Try
                Using dialogos As New Avisos()
                    ' frmAutorizadosParentesco: its button opens the detail; once that is read and
                    ' closed, the dialog is left.
                    dialogos.Responde = Function(f As Form)
                                            ' HashSet.Add returns False for a form already
                                            ' recorded, so each of the first two branches runs
                                            ' once per form. The detail's name and image size are
                                            ' read before it is cancelled.
                                            If TypeOf f Is Global.IxdeVio.frmDetalleAutorizado AndAlso atendidas.Add(f) Then
                                                nombre = Busca(Of Control)(f, "txtNombre").Text
                                                tamano = Busca(Of PictureBox)(f, "picAutorizado").Image.Size
                                                f.BeginInvoke(New Action(Sub() Pulsa(f, "btnCancelar")))
                                            ElseIf TypeOf f Is Global.IxdeVio.frmAutorizadosParentesco AndAlso atendidas.Add(f) Then
                                                f.BeginInvoke(New Action(Sub() Pulsa(f, "btnBuscaFolio")))
                                            ElseIf TypeOf f Is Global.IxdeVio.frmAutorizadosParentesco AndAlso nombre IsNot Nothing AndAlso elegido Is Nothing AndAlso Not atendidas.OfType(Of Global.IxdeVio.frmDetalleAutorizado)().Single().Visible Then
                                                elegido = CStr(Busca(Of ComboBox)(f, "cbAutorizados").SelectedValue)
                                                f.BeginInvoke(New Action(Sub() Pulsa(f, "btnSalir")))
                                            End If
                                            ' Both form types always count as answered, even on
                                            ' calls where no branch acts.
                                            Return TypeOf f Is Global.IxdeVio.frmDetalleAutorizado OrElse TypeOf f Is Global.IxdeVio.frmAutorizadosParentesco
                                        End Function
                    Using frm As Global.IxdeVio.frmListaAutorizadosMenor = Lista(curp)
                        Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgAutorizados")
                        grid.CurrentCell = grid(1, 0)
                        Pulsa(frm, "btnModificar")
                    End Using
                    ' Opening the detail and returning from it are expected to raise no message at
                    ' all.
                    Assert.Empty(dialogos.Textos)
                End Using
                Assert.Equal("ABUELO", nombre)
                Assert.Equal(New System.Drawing.Size(100, 110), tamano)
                Assert.Equal(cve, elegido)
            Finally
                Borra(curp)
                Sql("delete from personasautorizadas where CvePersonaAutorizada = @p0", cve)
            End Try
        End Sub

        ''' <summary>
        ''' A first Accept with only the name must leave the form open. Once CURP, surname and
        ''' address are filled in, a second Accept closes it, the first message recorded starts with
        ''' "Incidencia", and the person is stored under that CURP.
        ''' </summary>
        <Fact>
        Public Sub PersonaAutorizada_SeRegistraDesdeElMenu_ConSusDatosRequeridos()
            ConexionBd()
            Dim r As New Random()
            ' The result is 18 characters long: "TZ", two random letters A–Z, a fixed 13-character
            ' middle and one random digit, giving 26×26×10 = 6760 variants. This makes a clash
            ' with a leftover row unlikely but not impossible.
            Dim curp As String = "TZ" & ChrW(AscW("A"c) + r.Next(26)) & ChrW(AscW("A"c) + r.Next(26)) & "800101MDFZZZ0" & r.Next(10)
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmDetalleAutorizado = AbreDesdeMenu(Of Global.IxdeVio.frmDetalleAutorizado)(main, "opcExpPersonasAutorizadas_Click")
                    Escribe(frm, "txtNombre", "ROSA")
                    Pulsa(frm, "btnAceptar")
                    ' A form that is still undisposed shows that the incomplete data was rejected.
                    Assert.False(frm.IsDisposed)
                    Escribe(frm, "txtCurp", curp)
                    Escribe(frm, "txtApellidoPaterno", "PRUEBA")
                    Escribe(frm, "txtCalle", "REFORMA")
                    Escribe(frm, "txtNumExterior", "10")
                    Escribe(frm, "txtColonia", "CENTRO")
                    Pulsa(frm, "btnAceptar")
                    ' If the form stays open, the failure message lists every text shown so far.
                    Assert.True(frm.IsDisposed, String.Join(" | ", dialogos.Textos))
                    Assert.StartsWith("Incidencia", dialogos.Textos(0))
                End Using
                Assert.Equal("ROSA", CStr(Sql("select Nombre from personasautorizadas where CURP = @p0", curp)))
            Finally
                ' Deleting by CURP is harmless when no row was stored.
                Sql("delete from personasautorizadas where CURP = @p0", curp)
            End Try
        End Sub

        ''' <summary>
        ''' The fingerprint tab of a person opened from the menu is the only capture window: its own
        ''' pbHuella does not count. Registro por Huella, whose capture runs from its opening, does.
        ''' </summary>
        <Fact>
        Public Sub PersonaAutorizada_Huella_SoloOtraCapturaActivaLaDetiene()
            ConexionBd()
            Using dialogos As New Avisos(), main As Global.IxdeVio.frmMain = MainIniciado()
                Dim frm As Global.IxdeVio.frmDetalleAutorizado = AbreDesdeMenu(Of Global.IxdeVio.frmDetalleAutorizado)(main, "opcExpPersonasAutorizadas_Click")
                ' Index 1 selects the fingerprint tab. By itself it must not count as an active
                ' capture elsewhere.
                Busca(Of TabControl)(frm, "TbControlPersonasA").SelectedIndex = 1
                Assert.False(BELDETOR.Framework.Util.CommonUtils.PantallaHuellaActiva(frm))

                AbreDesdeMenu(Of Global.IxdeVio.frmIndicadorPersonal)(main, "opcPersRegistroHuella_Click")
                ' Once Registro por Huella is open, the same check on the person form reports
                ' True, and the warning naming that screen is among the recorded messages.
                Assert.True(BELDETOR.Framework.Util.CommonUtils.PantallaHuellaActiva(frm))
                Assert.Contains("La captura de huella está activa en la pantalla ""Registro de Indicadores de Personal"". Ciérrela antes de continuar.", dialogos.Textos)
            End Using
        End Sub

        ''' <summary>
        ''' With three persons already linked, Add must raise only the limit message.
        ''' </summary>
        <Fact>
        Public Sub Autorizado_NoMasDeTres()
            Unidad()
            Dim curp As String = Nino(Date.Today.AddMonths(-2))
            Try
                For i As Integer = 1 To 3
                    ' "Z1", "Z2" and "Z3" followed by ten characters of the CURP give three
                    ' distinct keys per child. The cleanup rebuilds the same keys from the CURP.
                    Dim cve As String = "Z" & i & curp.Substring(2, 10)
                    Sql("insert into personasautorizadas (CvePersonaAutorizada, Nombre, ApellidoPaterno, ApellidoMaterno) values (@p0, 'PERSONA', 'PRUEBA', 'Z')", cve)
                    Sql("insert into ninosresponsable (CURPNino, CvePersonaAutorizada, CveParentesco) values (@p0, @p1, '03')", curp, cve)
                Next
                Using dialogos As New Avisos(), frm As Global.IxdeVio.frmListaAutorizadosMenor = Lista(curp)
                    Assert.Equal(3, Filas(Busca(Of DataGridView)(frm, "dgAutorizados")))
                    Pulsa(frm, "btnAgregar")
                    ' Assert.Equal compares the whole sequence, so any extra message or any opened
                    ' dialog that posts one makes the test fail.
                    Assert.Equal({"Sólo se pueden registrar 3 personas autorizadas por niño"}, dialogos.Textos)
                End Using
            Finally
                Borra(curp)
                For i As Integer = 1 To 3
                    Sql("delete from personasautorizadas where CvePersonaAutorizada = @p0", "Z" & i & curp.Substring(2, 10))
                Next
            End Try
        End Sub

    End Class

End Namespace
