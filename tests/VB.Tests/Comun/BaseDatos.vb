Imports System.Reflection
Imports BELDETOR.Command

''' <summary>
''' What every VB test that reaches the database shares: the SQL Server stand-in on 127.0.0.1
''' (port 1433, or SQLSTANDIN_PORT) and the database BDSIAG built from database/.
''' </summary>
Public Module BaseDatos

    Public Function Puerto() As String
        Dim valor As String = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT")
        Return If(String.IsNullOrEmpty(valor), "1433", valor)
    End Function

    ''' <summary>
    ''' The access values AbstractCmd would read from conn.xml beside the entry assembly (there is
    ''' none inside the runner's test domain): the stand-in and BDSIAG.
    ''' </summary>
    Public Sub ConexionBd()
        Dim valores As String(,) = {{"sServer", "127.0.0.1," & Puerto()}, {"sDB", "BDSIAG"}, {"sUser", "sa"}, {"sPwd", "sa"}}
        For i As Integer = 0 To valores.GetLength(0) - 1
            GetType(AbstractCmd).GetField(valores(i, 0), BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, valores(i, 1))
        Next
    End Sub

End Module
