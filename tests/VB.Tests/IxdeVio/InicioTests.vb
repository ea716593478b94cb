Imports System.Reflection
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports BELDETOR.Command
Imports Xunit

Namespace IxdeVio

    ''' <summary>
    ''' IxdeVio's start: the log-in window against Identidad and the menus a profile's permissions
    ''' show in frmMain, on the SQL Server stand-in and the database built from database/.
    ''' </summary>
    Public Class InicioTests

        <Fact>
        Public Sub Login_RechazaLaContrasenaErronea_YElPrimerUsuarioEntra()
            ConexionBd()
            Using dialogos As New Dialogos(), login As New Global.IxdeVio.Main()
                    Busca(Of TextBox)(login, "txtUsuario").Text = "admin"
                    Busca(Of TextBox)(login, "txtContrasena").Text = "otra"
                    Assert.False(login.IniciaSesion())
                    Assert.Contains("El usuario o la contraseña no son correctos.", dialogos.Textos)
                    Assert.Null(login.Identidad)

                    Busca(Of TextBox)(login, "txtContrasena").Text = "admin"
                    Assert.True(login.IniciaSesion())
                    Assert.Equal("0001", login.Identidad.sOIDPerfil)
                    Assert.Equal("ADMINISTRADOR", login.Personas(0).sNombre)
            End Using
        End Sub

        <Fact>
        Public Sub Permisos_SoloSeVenLosMenusQueElPerfilTiene()
            ConexionBd()
            ' A profile granted only the menu of index 2 (Expediente).
            Using cn As New SqlConnection("Server=127.0.0.1," & Puerto() & ";Database=BDSIAG;User ID=sa;Password=sa")
                cn.Open()
                For Each sql As String In {"delete from privilegios where OIDPerfil = @perfil",
                                           "delete from perfiles where OIDPerfil = @perfil",
                                           "delete from permisos where OIDPermiso = @permiso",
                                           "insert into perfiles (OIDPerfil, strDescripcion, blnIsPermanente) values (@perfil, 'PRUEBA MENUS', 0)",
                                           "insert into permisos (OIDPermiso, strDescripcion, MergeIndex) values (@permiso, 'PRUEBA EXPEDIENTE', 2)",
                                           "insert into privilegios (OIDPerfil, OIDGrupo, OIDPermiso) values (@perfil, '0000', @permiso)"}
                    Using cmd As New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@perfil", "PRUEBAMENUS")
                        cmd.Parameters.AddWithValue("@permiso", "PRUEBAMENU2")
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using

            Using frm As New Global.IxdeVio.frmMain()
                Assert.True(frm.AsignaPermisos("PRUEBAMENUS"))
                Dim menus As ToolStripItemCollection = Busca(Of MenuStrip)(frm, "MenuMain1").Items
                For i As Integer = 0 To menus.Count - 1
                    Assert.Equal(i = 2, menus(i).Available)
                Next
            End Using
        End Sub

    End Class

End Namespace
