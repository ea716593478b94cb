' A start menu that opens the connection, generation and configuration dialogs. Inicializar
' enables Generate only when conn.xml beside the executable loads as XML. It runs again after each
' dialog closes, so the button follows any change made to that file.
Imports System.Xml
Imports System.Reflection
Imports System.IO


Public Class frmInicioBD
    Inherits BELDETOR.Framework.AbstractForm


    Public Sub Inicializar()
        Dim xmlDoc As New XmlDocument()
        Dim root As XmlNode

        Dim sPtaConf As String
        Dim sArchivo As String

        ' Any failure, such as a missing file or malformed XML, disables Generate instead of
        ' raising an error.
        Try

            sPtaConf = System.IO.Path.GetDirectoryName([Assembly].GetEntryAssembly().Location) & "\"

            sArchivo = sPtaConf & "conn.xml"

            xmlDoc.Load(sArchivo)

            root = xmlDoc.DocumentElement
            btnGenerar.Enabled = True

        Catch ex As Exception
            btnGenerar.Enabled = False
        End Try

    End Sub

    Private Sub frmInicioBD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Inicializar()
    End Sub

    Private Sub btnAccesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccesar.Click
        Dim form As New DBConfig
        form.ShowDialog()

        ' A conn.xml written while the dialog was open now enables Generate.
        Inicializar()
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Dim form As New frmGenera
        form.ShowDialog()
        Inicializar()
    End Sub

    Private Sub btnConfigurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigurar.Click
        Dim form As New frmConfigura
        form.ShowDialog()
        Inicializar()
    End Sub

    Private Sub bntSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntSalir.Click
        ' Closing only shows this reminder; the user must start BELDETOR .NET again to finish the
        ' configuration.
        MsgBox("Ejecute nuevamente BELDETOR .NET para concluir la configuración.", MsgBoxStyle.Information, "Configuración BELDETOR")
        Me.Close()
    End Sub
End Class
