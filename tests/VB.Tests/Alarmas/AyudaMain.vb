Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' What the alarm, report and interface tests of IxdeVio share: frmMain shown as after the log-in,
''' its private members, and SQL run on the database through the SQL Server stand-in.
''' </summary>
Friend Module AyudaMain

    ''' <summary>
    ''' frmMain shown as the program leaves it after the log-in (bInicio False); the log-in itself
    ''' (its Load) is IxdeVio's start tests' part and is left out here, and MainTimer is stopped.
    ''' </summary>
    Public Function MainIniciado() As Global.IxdeVio.frmMain
        Dim frm As New Global.IxdeVio.frmMain()
        GetType(Form).GetEvent("Load").RemoveEventHandler(frm, [Delegate].CreateDelegate(GetType(EventHandler), frm, "frmMain_Load"))
        Campo(frm, "bInicio").SetValue(frm, False)
        ' The tests run MainTimer's ticks themselves.
        CType(frm.GetType().GetProperty("MainTimer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Timer).Enabled = False
        frm.Show()
        Return frm
    End Function

    Public Function Campo(ByVal obj As Object, ByVal nombre As String) As FieldInfo
        Return obj.GetType().GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ''' <summary>Runs an event handler (sender, e) of a form.</summary>
    Public Sub Llama(ByVal frm As Object, ByVal metodo As String)
        frm.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {frm, EventArgs.Empty})
    End Sub

    ''' <summary>Runs a private method without arguments of a form (a report's other path).</summary>
    Public Function Invoca(ByVal frm As Object, ByVal metodo As String) As Object
        Return frm.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
    End Function

    ''' <summary>Runs SQL with the given parameters (name, value, name, value ...).</summary>
    Public Sub Ejecuta(ByVal sqls As String(), ParamArray parametros As Object())
        Using cn As New SqlConnection("Server=127.0.0.1," & Puerto() & ";Database=BDSIAG;User ID=sa;Password=sa")
            cn.Open()
            For Each sql As String In sqls
                Using cmd As New SqlCommand(sql, cn)
                    For i As Integer = 0 To parametros.Length - 1 Step 2
                        cmd.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

End Module
