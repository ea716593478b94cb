' Launches the setup steps. Each button opens its dialog modally and, once the dialog closes, runs
' Inicializar again. Inicializar enables database generation only when conn.xml beside the
' executable loads as XML, so connection settings must exist first.
Imports System.Windows.Forms
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient
Imports System.Net.NetworkCredential
Imports System.IO
Imports System.Xml
Imports System.Reflection

Public Class frmInicioBD

    ''' <summary>
    ''' The loaded document is never read. Whether Load succeeds alone decides the button state, and
    ''' any exception disables it.
    ''' </summary>
    Public Sub Inicializar()

        Try
            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode
            Dim sFile As String
            Dim StrPathConf As String

            StrPathConf = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\"
            sFile = StrPathConf & "conn.xml"
            xmlDoc.Load(sFile)
            xmlNode = xmlDoc.DocumentElement
            Me.btnGenerar.Enabled = True

        Catch ex As Exception
            Me.btnGenerar.Enabled = False
        End Try

    End Sub

    Private Sub frmInicioBD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Inicializar()

    End Sub

    Private Sub btnAccesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccesar.Click

        Dim frm As New DBConfig
        frm.ShowDialog()
        ' Re-checking after each dialog lets a conn.xml that appeared in the meantime enable
        ' generation.
        Me.Inicializar()

    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Dim frm As New frmGenera
        frm.ShowDialog()
        Me.Inicializar()
    End Sub

    Private Sub btnConfigurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigurar.Click

        Dim frm As New frmConfigura
        frm.ShowDialog()
        Me.Inicializar()

    End Sub

    Private Sub bntSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntSalir.Click
        ' Closing only shows a reminder that configuration finishes on a new run of the main
        ' program.
        MsgBox("Ejecute nuevamente BELDETOR .NET para concluir la configuración.", MsgBoxStyle.Information, "Configuración BELDETOR")
        Me.Close()
    End Sub
End Class
