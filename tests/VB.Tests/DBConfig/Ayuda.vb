Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports BELDETOR.Framework.Util

''' <summary>
''' What the DBConfig tests share: conn.xml beside the entry assembly (where the forms and
''' AbstractCmd.Lee look for it), the modal messages the forms open, and the buttons they click.
''' </summary>
Friend Module AyudaDBConfig

    ''' <summary>The access values of the SQL Server stand-in on this machine.</summary>
    Public ReadOnly Servidor As String = "127.0.0.1," & Puerto()

    ''' <summary>conn.xml as the forms build its path.</summary>
    Public Function RutaConn() As String
        Return Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\" & "conn.xml"
    End Function

    ''' <summary>Writes conn.xml with the four values encrypted as DBConfig saves them.</summary>
    Public Sub EscribeConn()
        Dim c As New Cryptography("<CRYPTO_PASSWORD>", "<CRYPTO_SALT>")
        File.WriteAllText(RutaConn(), "<Conn><Server>" & c.Encrypt(Servidor) & "</Server><DB>" & c.Encrypt("BDSIAG") &
                          "</DB><User>" & c.Encrypt("sa") & "</User><Pwd>" & c.Encrypt("sa") & "</Pwd></Conn>")
    End Sub

    Public Function Busca(Of T As Control)(ByVal frm As Form, ByVal nombre As String) As T
        Return CType(frm.Controls.Find(nombre, True)(0), T)
    End Function

    Public Sub Pulsa(ByVal frm As Form, ByVal boton As String)
        Busca(Of Button)(frm, boton).PerformClick()
    End Sub

    ''' <summary>Starts the central services stand-in (stubs/CentralServices) when nothing listens on 8090.</summary>
    Public Function ArrancaCentral() As Process
        Try
            Using t As New TcpClient("127.0.0.1", 8090)
                Return Nothing
            End Using
        Catch ex As SocketException
        End Try
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(d.FullName, "stubs"))
            d = d.Parent
        Loop
        Dim p As Process = Process.Start("mono", """" & Path.Combine(d.FullName, "stubs/CentralServices/bin/Debug/CentralServices.exe") & """")
        For i As Integer = 1 To 60
            Try
                Using t As New TcpClient("127.0.0.1", 8090)
                    Return p
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(500)
            End Try
        Next
        Return p
    End Function

End Module

''' <summary>Keeps the conn.xml found beside the entry assembly and puts it back when disposed.</summary>
Friend Class ConnGuardado
    Implements IDisposable
    Private ReadOnly anterior As String

    Public Sub New()
        If File.Exists(RutaConn()) Then anterior = File.ReadAllText(RutaConn()) : File.Delete(RutaConn())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If anterior Is Nothing Then File.Delete(RutaConn()) Else File.WriteAllText(RutaConn(), anterior)
    End Sub
End Class

''' <summary>
''' Closes the modal dialogs the forms open (MsgBox, frmError) from inside their message loop and
''' keeps their texts.
''' </summary>
Friend Class Dialogos
    Implements IDisposable
    Public ReadOnly Textos As New List(Of String)
    Private WithEvents reloj As New Timer With {.Interval = 100}

    Public Sub New()
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal Then
                Dim texto As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If texto IsNot Nothing Then
                    Textos.Add(CStr(texto.GetValue(f)))
                ElseIf TypeOf f Is Global.DBConfig.frmError Then
                    Textos.Add(CType(f, Global.DBConfig.frmError).ErrorText)
                End If
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
    End Sub
End Class
