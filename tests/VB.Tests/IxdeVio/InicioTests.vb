Imports System.Reflection
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports BELDETOR.Command
Imports Xunit

Namespace IxdeVio

    ''' <summary>
    ''' IxdeVio's start: the log-in window against Identidad and the menu items a profile's permissions
    ''' enable in frmMain, on the SQL Server stand-in and the database built from database/.
    ''' </summary>
    Public Class InicioTests

        <Fact>
        Public Sub Login_RechazaLaContrasenaErronea_YElPrimerUsuarioEntra()
            ' Runs first in each test, before any form or query touches the database.
            ConexionBd()
            ' Dialogos captures the dialog texts, so the rejection message can be asserted without
            ' anyone at the screen.
            Using dialogos As New Dialogos(), login As New Global.IxdeVio.Main()
                    Busca(Of TextBox)(login, "txtUsuario").Text = "admin"
                    Busca(Of TextBox)(login, "txtContrasena").Text = "otra"
                    ' A wrong password returns False and leaves Identidad as Nothing. The same
                    ' Main instance is reused for the correct password below, so a failed attempt
                    ' must not block the next one.
                    Assert.False(login.IniciaSesion())
                    Assert.Contains("El usuario o la contraseña no son correctos.", dialogos.Textos)
                    Assert.Null(login.Identidad)

                    Busca(Of TextBox)(login, "txtContrasena").Text = "admin"
                    Assert.True(login.IniciaSesion())
                    ' A successful log-in fills both Identidad, with the profile key, and the
                    ' Personas list. Personas(0) is the first person linked to the user.
                    Assert.Equal("0001", login.Identidad.sOIDPerfil)
                    Assert.Equal("ADMINISTRADOR", login.Personas(0).sNombre)
            End Using
        End Sub

        <Fact>
        Public Sub Permisos_ElAdministradorTieneTodoElPrograma()
            ConexionBd()
            Using dialogos As New Dialogos(), login As New Global.IxdeVio.Main(), frm As New Global.IxdeVio.frmMain()
                Busca(Of TextBox)(login, "txtUsuario").Text = "admin"
                Busca(Of TextBox)(login, "txtContrasena").Text = "admin"
                Assert.True(login.IniciaSesion())
                ' AsignaPermisos receives the profile key produced by the log-in. The
                ' administrator's profile enables items from both a file menu and mnuPlaca.
                Assert.True(frm.AsignaPermisos(login.Identidad.sOIDPerfil))
                Assert.True(Opcion(frm, "opcExpRegistro").Enabled)
                Assert.True(Opcion(frm, "mnuPlaca").Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub Permisos_SoloSeHabilitanLasOpcionesQueElPerfilTiene()
            ConexionBd()
            ' A profile granted only permission 5 (Expediente > Registro).
            Using cn As New SqlConnection("Server=127.0.0.1," & Puerto() & ";Database=BDSIAG;User ID=sa;Password=sa")
                cn.Open()
                ' The deletes come before the inserts, so a rerun after a failed run does not hit
                ' duplicate keys. The privilege is deleted before its profile, and the profile is
                ' inserted before its privilege.
                For Each sql As String In {"delete from privilegios where OIDPerfil = @perfil",
                                           "delete from perfiles where OIDPerfil = @perfil",
                                           "insert into perfiles (OIDPerfil, strDescripcion, blnIsPermanente) values (@perfil, 'PRUEBA MENUS', 0)",
                                           "insert into privilegios (OIDPerfil, OIDGrupo, OIDPermiso) values (@perfil, '0000', '5')"}
                    Using cmd As New SqlCommand(sql, cn)
                        ' All four statements share the one @perfil value, "PRUEBAMENUS".
                        cmd.Parameters.AddWithValue("@perfil", "PRUEBAMENUS")
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using

            Using frm As New Global.IxdeVio.frmMain()
                ' Only permission 5 is granted. opcExpRegistro must therefore be enabled, and
                ' opcBajasRegistro, which has no privilege row, must stay disabled.
                Assert.True(frm.AsignaPermisos("PRUEBAMENUS"))
                Assert.True(Opcion(frm, "opcExpRegistro").Enabled)
                Assert.False(Opcion(frm, "opcBajasRegistro").Enabled)
            End Using
        End Sub

        ''' <summary>
        ''' The log-in's database-version check records the program's version (as frmMain writes it,
        ''' major.minor) once, and finds it at the next log-in.
        ''' </summary>
        <Fact>
        Public Sub VersionBD_SeRegistraUnaVezYSeEncuentraAlEntrarDeNuevo()
            ConexionBd()
            ' Emptying dataversion makes the first check below the one that records the version.
            Sql("delete from dataversion")
            Try
                Using frm As New Global.IxdeVio.frmMain()
                    ' VerificaVersionBD is a non-public instance method, so it is called through
                    ' reflection. It is called twice on the same form: the first call records the
                    ' version and the second must find it.
                    Dim verifica As MethodInfo = frm.GetType().GetMethod("VerificaVersionBD", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Assert.True(CBool(verifica.Invoke(frm, Nothing)))
                    Assert.True(CBool(verifica.Invoke(frm, Nothing)))
                End Using
                ' A count of 1 after two True results shows that the second call found the row
                ' rather than inserting another.
                Assert.Equal(1L, CLng(Sql("select count(*) from dataversion")))
            Finally
                Sql("delete from dataversion")
            End Try
        End Sub

        Private Shared Function Opcion(ByVal frm As Global.IxdeVio.frmMain, ByVal nombre As String) As ToolStripItem
            ' Reads a menu item as a non-public instance property by its name. A misspelt name
            ' makes GetProperty return Nothing, and the GetValue call then throws.
            Return CType(frm.GetType().GetProperty(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), ToolStripItem)
        End Function

    End Class

End Namespace
