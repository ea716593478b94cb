Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports DirectShowLib

''' <summary>
''' Captures video from a DirectShow video input device: shows it in the window given to
''' ConnectToDevice and saves the current frame to a file on request.
''' </summary>
Public Class SIAGvideo
    Implements ISampleGrabberCB, IDisposable

    ''' <summary>Frame sizes the camera is asked for. frmCamara reads the width from characters 1-3
    ''' of the name and the height from characters 5-7.</summary>
    Public Enum FrameSizes
        ''' <summary>
        ''' The width and height are cut from the name, so a new member must keep the form S, three
        ''' digits, a separator, three digits. For example, "S320x240" gives Substring(1,3) = "320"
        ''' and Substring(5,3) = "240".
        ''' </summary>
        S160x120
        S176x144
        S320x240
        S352x288
        S640x480
    End Enum

    Public Event FrameSaved(ByVal capImage As Bitmap, ByVal imgPath As String)

    ''' <summary>
    ''' Frames are copied as raw bytes into a bitmap of Pixel_Format, so these two must describe the
    ''' same layout. RGB24 matches Format24bppRgb.
    ''' </summary>
    Public Media_Sub_Type As Guid = MediaSubType.RGB24
    Public Pixel_Format As PixelFormat = PixelFormat.Format24bppRgb

    Private graph As IFilterGraph2
    ''' <summary>
    ''' These are taken from the media type actually connected, not from the size requested.
    ''' </summary>
    Private frameWidth, frameHeight, frameStride As Integer
    Private frame As Byte()
    Private ReadOnly frameLock As New Object

    ''' <summary>
    ''' graph is set only at the end of a successful ConnectToDevice and cleared by Dispose.
    ''' </summary>
    Public ReadOnly Property IsConnected As Boolean
        Get
            Return graph IsNot Nothing
        End Get
    End Property

    ''' <summary>Builds the capture graph of device deviceIndex at the given frame rate and size,
    ''' previewing in the window owner. Returns False when there is no such device or it does not
    ''' take the media subtype.</summary>
    Public Function ConnectToDevice(ByVal deviceIndex As Integer, ByVal frameRate As Integer, ByVal previewSize As Size, ByVal frameSize As FrameSizes, ByVal owner As IntPtr) As Boolean
        Dim devices As DsDevice() = DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice)
        If deviceIndex < 0 OrElse deviceIndex >= devices.Length Then Return False

        Dim name As String = frameSize.ToString
        Dim mt As New AMMediaType
        Dim vih As New VideoInfoHeader
        vih.BmiHeader.Width = CInt(name.Substring(1, 3))
        vih.BmiHeader.Height = CInt(name.Substring(5, 3))
        ' AvgTimePerFrame is in 100-nanosecond units. At 30 fps that is 10000000 \ 30 = 333333. A
        ' frameRate of 0 throws DivideByZeroException here.
        vih.AvgTimePerFrame = 10000000 \ frameRate
        mt.majorType = MediaType.Video
        mt.subType = Media_Sub_Type
        mt.formatType = FormatType.VideoInfo
        mt.formatSize = Marshal.SizeOf(vih)
        ' This block is released in the Finally below, including when the method returns False
        ' because the source filter could not be added.
        mt.formatPtr = Marshal.AllocCoTaskMem(mt.formatSize)
        Marshal.StructureToPtr(vih, mt.formatPtr, False)

        Dim newGraph As New FilterGraph
        Dim source As IBaseFilter = Nothing
        Dim sampleGrabber As New SampleGrabber
        Dim builder As ICaptureGraphBuilder2 = New CaptureGraphBuilder2
        Try
            If newGraph.AddSourceFilterForMoniker(devices(deviceIndex).Mon, Nothing, devices(deviceIndex).Name, source) <> 0 Then Return False
            newGraph.AddFilter(source, "Video Capture")
            sampleGrabber.SetMediaType(mt)
            ' The grabber keeps no copy of its own. Frames are kept only in the frame field,
            ' through BufferCB.
            sampleGrabber.SetBufferSamples(False)
            ' Passing 1 makes the grabber call BufferCB for each sample. SampleCB is never used
            ' and only returns 0.
            sampleGrabber.SetCallback(Me, 1)
            newGraph.AddFilter(sampleGrabber, "Sample Grabber")
            builder.SetFiltergraph(newGraph)
            ' The grabber is the intermediate filter and no sink is given, so the builder adds a
            ' default renderer, which gives the preview window used below.
            Dim hr As Integer = builder.RenderStream(PinCategory.Capture, MediaType.Video, source, sampleGrabber, Nothing)
            If hr <> 0 Then Marshal.ThrowExceptionForHR(hr)
        Finally
            DsUtils.FreeAMMediaType(mt)
        End Try

        Dim connected As New AMMediaType
        ' The device may not honor the requested size, so the real format is read back here.
        sampleGrabber.GetConnectedMediaType(connected)
        Marshal.PtrToStructure(connected.formatPtr, vih)
        DsUtils.FreeAMMediaType(connected)
        frameWidth = vih.BmiHeader.Width
        frameHeight = vih.BmiHeader.Height
        ' Stride is bytes per row. For example, 320x240 RGB24 has ImageSize 230400, and 230400 \
        ' 240 = 960 = 320 × 3.
        frameStride = vih.BmiHeader.ImageSize \ frameHeight

        Dim window As IVideoWindow = newGraph
        window.put_Owner(owner)
        window.SetWindowPosition(0, 0, previewSize.Width, previewSize.Height)
        graph = newGraph
        Return True
    End Function

    Public Sub Start()
        ' This needs a successful ConnectToDevice first, because graph is Nothing until then.
        Dim control As IMediaControl = graph
        Dim hr As Integer = control.Run()
        If hr <> 0 Then Marshal.ThrowExceptionForHR(hr)
    End Sub

    ''' <summary>Saves the last frame to imgPath and raises FrameSaved with it. Does nothing before
    ''' the first frame has arrived.</summary>
    Public Sub SaveCurrentFrame(ByVal imgPath As String, ByVal format As ImageFormat)
        Dim capImage As Bitmap
        ' BufferCB writes frame on a streaming thread, so the copy runs under the same lock.
        SyncLock frameLock
            If frame Is Nothing Then Exit Sub
            capImage = New Bitmap(frameWidth, frameHeight, Pixel_Format)
            Dim data As BitmapData = capImage.LockBits(New Rectangle(0, 0, frameWidth, frameHeight), ImageLockMode.WriteOnly, Pixel_Format)
            For y As Integer = 0 To frameHeight - 1
                ' Each row copies the smaller of the two strides, so neither buffer is overrun.
                Marshal.Copy(frame, y * frameStride, data.Scan0 + y * data.Stride, Math.Min(frameStride, data.Stride))
            Next
            capImage.UnlockBits(data)
        End SyncLock
        ' RGB frames from the grabber come with rows stored bottom-up, so a vertical flip makes
        ' the image upright.
        capImage.RotateFlip(RotateFlipType.RotateNoneFlipY)
        capImage.Save(imgPath, format)
        RaiseEvent FrameSaved(capImage, imgPath)
    End Sub

    Private Function SampleCB(ByVal sampleTime As Double, ByVal sample As IntPtr) As Integer Implements ISampleGrabberCB.SampleCB
        Return 0
    End Function

    Private Function BufferCB(ByVal sampleTime As Double, ByVal buffer As IntPtr, ByVal bufferLen As Integer) As Integer Implements ISampleGrabberCB.BufferCB
        SyncLock frameLock
            ' The buffer is reallocated only when the sample length changes. Otherwise each frame
            ' overwrites the last one.
            If frame Is Nothing OrElse frame.Length <> bufferLen Then frame = New Byte(bufferLen - 1) {}
            Marshal.Copy(buffer, frame, 0, bufferLen)
        End SyncLock
        Return 0
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If graph IsNot Nothing Then
            ' The graph is stopped before it is released.
            CType(graph, IMediaControl).Stop()
            CType(graph, IDisposable).Dispose()
        End If
        graph = Nothing
        SyncLock frameLock
            ' Once frame is cleared, SaveCurrentFrame does nothing until a new frame arrives.
            frame = Nothing
        End SyncLock
    End Sub
End Class
