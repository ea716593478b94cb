Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Xunit

Namespace Sistema

    ''' <summary>
    ''' Sistema › Configuración › Acceso (frmAdminAcceso, frmUsuario) and frmPersona, on the SQL Server
    ''' stand-in and the database built from database/.
    ''' </summary>
    Public Class AccesoTests

        Friend Shared Function Ejecuta(ByVal sql As String, ParamArray valores As Object()) As Object
            Using cn As New SqlConnection("Server=127.0.0.1," & Puerto() & ";Database=BDSIAG;User ID=sa;Password=sa")
                cn.Open()
                Using cmd As New SqlCommand(sql, cn)
                    ' Names come from the index alone, so the SQL must write @p0 for valores(0),
                    ' @p1 for valores(1), and so on; a call with no values adds no parameters.
                    For i As Integer = 0 To valores.Length - 1
                        cmd.Parameters.AddWithValue("@p" & i, valores(i))
                    Next
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        ''' <summary>
        ''' The identidad rows go first because they are found through personas by name; once the
        ''' personas rows are gone the subquery finds nothing and those users would stay. Every
        ''' person with exactly that name is removed, and no match is not an error.
        ''' </summary>
        Private Shared Sub BorraPersona(ByVal nombre As String)
            Ejecuta("delete from identidad where OIDPersona in (select OIDPersona from personas where strNombre = @p0)", nombre)
            Ejecuta("delete from personas where strNombre = @p0", nombre)
        End Sub

        <Fact>
        Public Sub Acceso_AltaDePersonaYUsuario_QueFrmUsuarioEncuentra()
            ConexionBd()
            ' Clears any person and user left by an earlier run, so the login search below can
            ' expect exactly one row.
            BorraPersona("PRUEBA ACCESO")
            Try
                ' In a Using with two resources the form is disposed before Dialogos, so Dialogos
                ' keeps collecting texts until the form has closed.
                Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmAdminAcceso()
                    frm.Show()
                    Dim tabs As TabControl = Busca(Of TabControl)(frm, "tcAcceso")
                    ' Both the person add and the user add press a button named btnAgregar, so the
                    ' test relies on the selected tab to decide which add runs.
                    tabs.SelectedTab = tabs.TabPages("tbPersonas")
                    Busca(Of TextBox)(frm, "txtNombrePersona").Text = "PRUEBA ACCESO"
                    Busca(Of TextBox)(frm, "txtAPaternoPersona").Text = "SISTEMA"
                    Pulsa(frm, "btnAgregar")
                    Assert.Contains("Se agregó a PRUEBA ACCESO con éxito", dialogos.Textos)

                    tabs.SelectedTab = tabs.TabPages("tbAsignacion")
                    ' The person appears in the combo as name and paternal surname: "PRUEBA
                    ' ACCESO" and "SISTEMA" give "PRUEBA ACCESO SISTEMA". FindStringExact returns
                    ' -1 when nothing matches, which leaves no selection and no exception.
                    Busca(Of ComboBox)(frm, "cboPersona").SelectedIndex = Busca(Of ComboBox)(frm, "cboPersona").FindStringExact("PRUEBA ACCESO SISTEMA")
                    Busca(Of ComboBox)(frm, "cboPerfil").SelectedIndex = Busca(Of ComboBox)(frm, "cboPerfil").FindStringExact("ADMINISTRADOR")
                    Busca(Of Global.IxdeVio.TextValidator)(frm, "txtLogin").Text = "pruebaacceso"
                    Busca(Of Global.IxdeVio.TextValidator)(frm, "txtPwd").Text = "clave1"
                    Busca(Of Global.IxdeVio.TextValidator)(frm, "txtPwd2").Text = "clave1"
                    Pulsa(frm, "btnAgregar")
                    Assert.Contains("Usuario registrado satisfactoriamente", dialogos.Textos)
                    ' The stored password must equal the typed text exactly.
                    Assert.Equal("clave1", Ejecuta("select strPwd from identidad where strLogin = 'pruebaacceso'"))

                    ' Búsqueda de usuarios (btnBuscar opens it with the form as owner).
                    Using fU As New Global.IxdeVio.frmUsuario()
                        ' Aceptar hands the chosen user back to the owner form, which is what the
                        ' checks after this block read.
                        fU.Owner = frm
                        fU.Show()
                        ' A partial login, so one row shows that the search matches more than
                        ' exact logins.
                        Busca(Of TextBox)(fU, "txtLogin").Text = "pruebaacc"
                        Pulsa(fU, "btnBuscar")
                        Assert.Equal(1, Busca(Of DataGridView)(fU, "dgvUsuarios").Rows.Count)
                        Pulsa(fU, "btnAceptar")
                    End Using
                    ' After Aceptar the owner's login, second password box and person combo hold
                    ' the chosen user's data.
                    Assert.Equal("pruebaacceso", Busca(Of Global.IxdeVio.TextValidator)(frm, "txtLogin").Text)
                    Assert.Equal("clave1", Busca(Of Global.IxdeVio.TextValidator)(frm, "txtPwd2").Text)
                    Assert.Equal("PRUEBA ACCESO SISTEMA", Busca(Of ComboBox)(frm, "cboPersona").Text)
                End Using
            Finally
                ' Runs even when an assert fails, so the next run starts without this person or
                ' user.
                BorraPersona("PRUEBA ACCESO")
            End Try
        End Sub

        <Fact>
        Public Sub Acceso_UsuarioSinLogin_MarcaElCampoYNoGuarda()
            ConexionBd()
            Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmAdminAcceso()
                frm.Show()
                Dim tabs As TabControl = Busca(Of TabControl)(frm, "tcAcceso")
                tabs.SelectedTab = tabs.TabPages("tbAsignacion")
                ' The login is left empty and the two passwords differ, so one press has to raise
                ' two field errors.
                Busca(Of Global.IxdeVio.TextValidator)(frm, "txtPwd").Text = "x"
                Busca(Of Global.IxdeVio.TextValidator)(frm, "txtPwd2").Text = "y"
                Pulsa(frm, "btnAgregar")
                ' Both errors are checked, so validation marks every failing field and does not
                ' stop at the first one.
                Assert.Equal("Campo requerido", Busca(Of Global.IxdeVio.TextValidator)(frm, "txtLogin").ep.GetError(Busca(Of Global.IxdeVio.TextValidator)(frm, "txtLogin")))
                Assert.Equal("No coincide el password", Busca(Of Global.IxdeVio.TextValidator)(frm, "txtPwd2").ep.GetError(Busca(Of Global.IxdeVio.TextValidator)(frm, "txtPwd2")))
                Assert.True(dialogos.Textos.Exists(Function(t) t.StartsWith("Incidencia")))
                ' No success text together with an Incidencia text shows that nothing was saved.
                Assert.False(dialogos.Textos.Contains("Usuario registrado satisfactoriamente"))
            End Using
        End Sub

        ''' <summary>With no profiles yet the form opens with an empty profile grid.</summary>
        <Fact>
        Public Sub Acceso_SinPerfiles_AbreLaForma()
            ConexionBd()
            ' Keeps a copy of every profile in perfiles_prueba and then empties perfiles. The
            ' Finally puts the rows back before it drops the copy.
            Ejecuta("create table perfiles_prueba as select * from perfiles; delete from perfiles")
            Try
                Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmAdminAcceso()
                    frm.Show()
                    ' With an empty profiles table the form has to load without error and show no
                    ' rows.
                    Assert.Equal(0, Busca(Of DataGridView)(frm, "dgvPerfiles").Rows.Count)
                End Using
            Finally
                Ejecuta("insert into perfiles select * from perfiles_prueba; drop table perfiles_prueba")
            End Try
        End Sub

        ''' <summary>With the profile grid sorted by its header, Modificar renames the profile chosen in it.</summary>
        <Fact>
        Public Sub Acceso_PerfilesOrdenados_ModificaElPerfilElegido()
            ConexionBd()
            ' In descending order 'Z901'/'ZZ PRUEBA ORDEN' sorts above '0001'/'ADMINISTRADOR', so
            ' after the sort row 0 of the grid is the new profile, while 0001 keeps its place in
            ' the underlying data.
            Ejecuta("insert into perfiles (OIDPerfil, strDescripcion, blnIsPermanente) values ('Z901', 'ZZ PRUEBA ORDEN', 0)")
            Try
                Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmAdminAcceso()
                    frm.Show()
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvPerfiles")
                    grid.Sort(grid.Columns(0), System.ComponentModel.ListSortDirection.Descending)
                    ' The indexer takes the column first and then the row, so this is column 0 of
                    ' row 0.
                    grid.CurrentCell = grid(0, 0)
                    Busca(Of Control)(frm, "txtNombre").Text = "ZZ PRUEBA ORDEN 2"
                    Pulsa(frm, "btnModificar")
                End Using
                Assert.Equal("ZZ PRUEBA ORDEN 2", Ejecuta("select strDescripcion from perfiles where OIDPerfil = 'Z901'"))
                ' ADMINISTRADOR still in place shows that Modificar used the row chosen in the
                ' sorted grid and not the same position in the data.
                Assert.Equal("ADMINISTRADOR", Ejecuta("select strDescripcion from perfiles where OIDPerfil = '0001'"))
            Finally
                ' Puts the name of 0001 back as well, in case the rename reached it.
                Ejecuta("delete from perfiles where OIDPerfil = 'Z901'; update perfiles set strDescripcion = 'ADMINISTRADOR' where OIDPerfil = '0001'")
            End Try
        End Sub

        ''' <summary>frmPersona's Modificar and Eliminar run the update and delete commands.</summary>
        <Fact>
        Public Sub Persona_ModificaYEliminaLaPersonaElegida()
            ConexionBd()
            BorraPersona("PRUEBA PERSONA")
            BorraPersona("PRUEBA PERSONA 2")
            Try
                Using dialogos As New Dialogos(), frm As New Global.IxdeVio.frmPersona()
                    frm.Show()
                    Busca(Of TextBox)(frm, "txtNombrePersona").Text = "PRUEBA PERSONA"
                    Busca(Of TextBox)(frm, "txtAPaternoPersona").Text = "UNO"
                    Pulsa(frm, "btnAgregar")
                    ' The OID is made on insert and read back by name. CStr(Nothing) gives
                    ' Nothing, so a failed add fails NotNull.
                    Dim oid As String = CStr(Ejecuta("select OIDPersona from personas where strNombre = 'PRUEBA PERSONA'"))
                    Assert.NotNull(oid)

                    ' The OID typed here decides which person Modificar updates.
                    Busca(Of TextBox)(frm, "txtOIDPersona").Text = oid
                    Busca(Of TextBox)(frm, "txtNombrePersona").Text = "PRUEBA PERSONA 2"
                    Busca(Of TextBox)(frm, "txtAPaternoPersona").Text = "DOS"
                    Pulsa(frm, "btnModificar")
                    Assert.Equal("DOS", Ejecuta("select strAp_pat from personas where OIDPersona = @p0", oid))
                    ' The like pattern matches both names, so a count of 1 shows that the row was
                    ' changed and no second row was added.
                    Assert.Equal(1, CInt(Ejecuta("select count(*) from personas where strNombre like 'PRUEBA PERSONA%'")))

                    ' Typed again so that Eliminar targets this OID whatever Modificar left in the
                    ' box.
                    Busca(Of TextBox)(frm, "txtOIDPersona").Text = oid
                    Pulsa(frm, "btnEliminar")
                    Assert.Equal(0, CInt(Ejecuta("select count(*) from personas where OIDPersona = @p0", oid)))
                End Using
            Finally
                BorraPersona("PRUEBA PERSONA")
                BorraPersona("PRUEBA PERSONA 2")
            End Try
        End Sub

    End Class

End Namespace
