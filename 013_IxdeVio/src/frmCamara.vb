' Shows a live camera preview, saves snapshots as JPEG files in the user's Pictures folder, crops
' each saved frame into a small photo and passes that photo to the form that opened this one. The
' camera settings come from registry values in the parameterless constructor or from the other
' constructor's arguments, and either way a flag tells the Load handler whether it may connect.
' The photo exists only after the SIAGvideo FrameSaved event has been handled. Option Compare Text
' makes the string comparisons on owner names and FuncionAdicional case-insensitive.
Option Compare Text

Imports System.Environment
Imports System.IO
Imports System.Drawing.Imaging
Imports Microsoft.Win32

Public Class frmCamara : Inherits AbstractForm
    ''' <summary>
    ''' Registry.GetValue returns Nothing when this key or a named value under it is missing, which
    ''' the parameterless constructor treats as an unconfigured camera.
    ''' </summary>
    Const keyName = "HKEY_LOCAL_MACHINE\SOFTWARE\DRARONO\BELDETOR"
    Dim WithEvents video As New SIAGvideo
    Dim MyPicturesFolder As String = GetFolderPath(SpecialFolder.MyPictures)
    Dim _deviceIndex As Integer
    Dim _frameSize As SIAGvideo.FrameSizes
    Dim _mediaSubType As Guid
    Dim _pixelFormat As PixelFormat
    ''' <summary>
    ''' Set by the constructors and read in Load, where False closes the form before any device is
    ''' touched.
    ''' </summary>
    Dim existRegysterKey As Boolean = False
    Dim _funcionAdicional As String
    ''' <summary>
    ''' Chooses which picture on frmAcciones receives the photo, matched against "Nino" or
    ''' "Asegurado".
    ''' </summary>
    Public Property FuncionAdicional As String
        Get
            Return _funcionAdicional
        End Get
        Set(value As String)
            _funcionAdicional = value
        End Set
    End Property
    Public Sub New()
        InitializeComponent()
        Dim varDeviceIndex = Registry.GetValue(keyName, "deviceIndex", Nothing)
        Dim varFrameSize = Registry.GetValue(keyName, "frameSize", Nothing)
        Dim varMediaSubType = Registry.GetValue(keyName, "mediaSubType", Nothing)
        Dim varPixelFormat = Registry.GetValue(keyName, "pixelFormat", Nothing)

        ' If any of the four values is missing, the form warns and leaves the flag False.
        If varDeviceIndex Is Nothing Or _
           varFrameSize Is Nothing Or _
           varMediaSubType Is Nothing Or _
           varPixelFormat Is Nothing Then
            MessageBox.Show("La cámara no se ha configurado.", "BELDETOR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            existRegysterKey = False
        Else
            _deviceIndex = Registry.GetValue(keyName, "deviceIndex", Nothing)
            _frameSize = Registry.GetValue(keyName, "frameSize", Nothing)
            ' The stored value must be text in GUID format, or Guid.Parse throws out of the
            ' constructor.
            _mediaSubType = Guid.Parse(Registry.GetValue(keyName, "mediaSubType", Nothing))
            _pixelFormat = Registry.GetValue(keyName, "pixelFormat", Nothing)
            existRegysterKey = True
        End If
    End Sub
    ''' <summary>
    ''' Takes the settings directly, skipping the registry, and always allows Load to connect.
    ''' </summary>
    Public Sub New(ByVal deviceIndex As Integer, ByVal frameSize As SIAGvideo.FrameSizes, ByVal mediaSubType As Guid, ByVal pixelFormat As PixelFormat)
        InitializeComponent()
        _deviceIndex = deviceIndex
        _frameSize = frameSize
        _mediaSubType = mediaSubType
        _pixelFormat = pixelFormat
        existRegysterKey = True
    End Sub
    Private Sub frmCamara_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not existRegysterKey Then
            Me.Close()
        Else
            ' The preview size is read from the text of the enum name. For a name such as
            ' "a640x480", Substring(1,3) gives 640 and Substring(5,3) gives 480.
            Dim mySize As Size = New Size(CInt(_frameSize.ToString.Substring(1, 3)), CInt(_frameSize.ToString.Substring(5, 3)))
            picCamara.Size = mySize
            Try
                If Not video.IsConnected Then
                    video.Media_Sub_Type = Me._mediaSubType
                    video.Pixel_Format = Me._pixelFormat
                    ' The preview is drawn into picCamara through its handle at its client size,
                    ' and Start runs only when the connection reports success.
                    If video.ConnectToDevice(_deviceIndex, 15, picCamara.ClientSize, _frameSize, picCamara.Handle) Then
                        video.Start()
                    End If
                Else
                    video.Dispose()
                    picFoto.Image = Nothing
                End If
            Catch ex As Exception
                ' Any exception while connecting is shown with its message, and the form then
                ' closes.
                MessageBox.Show("El dispositivo de video no pudo ser inicializado, probablemente uno de los parámetros no es soportado para el dispositivo seleccionado." & Environment.NewLine & ex.Message, "BELDETOR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
            End Try
        End If

    End Sub
    Private Sub frmCamara_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the device on every close, including the closes made from Load.
        video.Dispose()
    End Sub
    Private Sub btnTomarFoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTomarFoto.Click
        If Not (Directory.Exists(MyPicturesFolder)) Then
            Directory.CreateDirectory(MyPicturesFolder)
        End If
        ' Slashes, colons and spaces in the current time are replaced so the text is usable as a
        ' file name; two snapshots taken within the same second get the same name.
        Dim fileName As String = Now.ToString.Replace("/", "-").Replace(":", "-").Replace(" ", "_") & ".jpg"
        Dim imgPath As String = Path.Combine(MyPicturesFolder, fileName)
        ' The FrameSaved handler below receives this frame and fills picFoto.
        video.SaveCurrentFrame(imgPath, Imaging.ImageFormat.Jpeg)
    End Sub
    Private Sub btnAsignarFoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAsignarFoto.Click
        If picFoto.Image IsNot Nothing Then
            ' The owner's Name picks the target control. An unmatched owner closes the form with
            ' no photo passed, and the same Image object is shared with the owner.
            If Me.Owner.Name = "frmConfigCamara" Then      'por ahora solo tiene la foto de la configuracion
                Dim c As frmConfigCamara = Me.Owner
                c.picFoto.Image = picFoto.Image
            ElseIf Me.Owner.Name = "frmDetalleAutorizado" Then
                Dim parent As frmDetalleAutorizado = Me.Owner
                parent.bModFotoAutorizado = True
                parent.picAutorizado.Image = Me.picFoto.Image
            ElseIf Me.Owner.Name = "frmImpresionCredencial" Then
                Dim parent As frmImpresionCredencial = Me.Owner
                parent.pbFotoCredencial.Image = Me.picFoto.Image
            ElseIf Me.Owner.Name = "frmAcciones" Then
                Dim parent As frmAcciones = Me.Owner
                ' Any other value assigns nothing, though the form still closes.
                If Me.FuncionAdicional = "Nino" Then
                    parent.bModFotoNino = True
                    parent.picNino.Image = Me.picFoto.Image
                ElseIf Me.FuncionAdicional = "Asegurado" Then
                    parent.bModFotoAseg = True
                    parent.picAsegurado.Image = Me.picFoto.Image
                End If
            End If
            Me.Close()
        Else
            MessageBox.Show("No se ha tomado la Foto.", "Cámara para BELDETOR SmartClient", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub cam_FrameSaved(ByVal capImage As System.Drawing.Bitmap, ByVal imgPath As String) Handles video.FrameSaved
        ' Fixed crop of 100 by 110 pixels starting at (110, 65), so the frame must reach at least
        ' x 210 and y 175.
        Dim croparea As Rectangle = New Rectangle(110, 65, 100, 110)
        Dim imgoriginal As Bitmap = capImage
        Dim imgrecortada As Bitmap = New Bitmap(croparea.Width, croparea.Height)       'Crea un bitmap vacío con el tamaño del área de recorte
        Using g As Graphics = Graphics.FromImage(imgrecortada)       'Copia la imagen seleccionada del original al nuevo bitmap 
            g.DrawImage(imgoriginal, New Rectangle(0, 0, croparea.Width, croparea.Height), croparea, GraphicsUnit.Pixel)
            imgoriginal.Dispose()
        End Using
        Dim imgAnterior As Image = picFoto.Image
        ' A copy is shown so that imgrecortada can be disposed, and the old image is disposed only
        ' after it has been replaced.
        picFoto.Image = New Bitmap(imgrecortada)
        If imgAnterior IsNot Nothing Then imgAnterior.Dispose()
        imgrecortada.Dispose()
    End Sub
End Class
