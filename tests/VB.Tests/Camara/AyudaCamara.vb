Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' What the camera tests share: the stand-in camera (stubs/DirectShowLib) showing an image drawn
''' here, the registry kept in a folder of its own, the camera chosen through frmConfigCamara, and
''' the camera forms, reached by name.
''' </summary>
Friend Module AyudaCamara

    Public Const LlaveCamara As String = "HKEY_LOCAL_MACHINE\SOFTWARE\DRARONO\BELDETOR"

    ''' <summary>A 320x240 image with a green square where frmCamara cuts the photo (110,65 100x110).</summary>
    Public Sub PreparaCamara()
        If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")) Then
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "vbtests_registro"))
        End If
        Dim imagen As String = Path.Combine(Path.GetTempPath(), "vbtests_camara.png")
        Using bmp As New Bitmap(320, 240), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Blue)
            g.FillRectangle(Brushes.Lime, 110, 65, 100, 110)
            bmp.Save(imagen, ImageFormat.Png)
        End Using
        Environment.SetEnvironmentVariable("DSHOW_STANDIN_IMAGE", imagen)
    End Sub

    ''' <summary>Chooses the first camera in frmConfigCamara (it keeps ConfigCamara.xml in the
    ''' application folder).</summary>
    Public Sub EligeCamara()
        File.WriteAllText(Path.Combine(Application.StartupPath, "ConfigCamara.xml"), "<camara><indice>0</indice></camara>")
        Using frm As New Global.IxdeVio.frmConfigCamara()
            frm.Show()
            Busca(Of ComboBox)(frm, "cbxCamaras").SelectedIndex = 0
            Pulsa(frm, "btnSeleccionarCamara")
        End Using
    End Sub

    ''' <summary>A camera form by name (frmCamara, frmImpresionCredencial, frmDetalleAutorizado),
    ''' reached late-bound.</summary>
    Public Function Forma(ByVal nombre As String) As Form
        Dim tipo As Type = GetType(Global.IxdeVio.frmConfigCamara).Assembly.GetType("IxdeVio." & nombre)
        Assert.True(tipo IsNot Nothing, "IxdeVio." & nombre & " is not in IxdeVio's build.")
        Return CType(Activator.CreateInstance(tipo), Form)
    End Function

    ''' <summary>frmCamara opened by dueno as its photo button does, a photo taken and accepted.</summary>
    Public Sub TomaYAsigna(ByVal dueno As Form, Optional ByVal funcion As String = Nothing)
        Dim camara As Object = Forma("frmCamara")
        If funcion IsNot Nothing Then camara.FuncionAdicional = funcion
        camara.Owner = dueno
        camara.Show()
        For i As Integer = 1 To 100
            Application.DoEvents()
            If camara.picCamara.Image IsNot Nothing Then Exit For
            Thread.Sleep(50)
        Next
        Pulsa(camara, "btnTomarFoto")
        Dim foto As Bitmap = camara.picFoto.Image
        Assert.Equal(Color.Lime.ToArgb(), foto.GetPixel(50, 55).ToArgb())
        Pulsa(camara, "btnAsignarFoto")
        Assert.True(camara.IsDisposed)
    End Sub

    Public Function Consulta(ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        Using cn As New SqlConnection("Server=127.0.0.1," & Puerto() & ";Database=BDSIAG;User ID=sa;Password=sa")
            cn.Open()
            Using cmd As New SqlCommand(sql, cn)
                For i As Integer = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, valores(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

End Module
