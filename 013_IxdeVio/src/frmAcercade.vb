Imports BELDETOR.Framework.Util

''' <summary>
''' The About box: the program's name and version (as the status bar shows them) and the unit.
''' </summary>
Public Class frmAcercade

    Private Sub frmAcercade_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim version As Version = GetType(frmAcercade).Assembly.GetName().Version
        lblVersion.Text = "Versión " & version.Major.ToString() & "." & version.Minor.ToString()
        lblUnidad.Text = Constants.gsCveNumeroUnidad & " " & Constants.gsDescUnidad
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.Close()
    End Sub
End Class
