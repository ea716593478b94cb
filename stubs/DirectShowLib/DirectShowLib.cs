// Stand-in for DirectShowLib (DirectShow video capture through COM), which cannot run here.
// Only the types and members that frmConfigurarCamara and SIAGvideo call. There is one video
// input device when the environment variable DSHOW_STANDIN_IMAGE names an existing image file;
// its frames are that image, scaled to the size asked for, delivered as bottom-up RGB24/RGB32.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace DirectShowLib
{
    /// <summary>
    /// Unlike DirectShow, no samples flow through a graph: AddSourceFilterForMoniker wraps the
    /// image path, RenderStream links it to the SampleGrabber at the grabber's requested format,
    /// and Run draws the image once into a frame that a timer keeps handing to BufferCB.
    /// </summary>
    public static class FilterCategory
    {
        public static readonly Guid VideoInputDevice = new Guid("860BB310-5D01-11d0-BD3B-00A0C911CE86");
    }

    public static class MediaType
    {
        public static readonly Guid Video = new Guid("73646976-0000-0010-8000-00AA00389B71");
    }

    public static class MediaSubType
    {
        public static readonly Guid RGB24 = new Guid("e436eb7d-524f-11ce-9f53-0020af0ba770");
        public static readonly Guid RGB32 = new Guid("e436eb7e-524f-11ce-9f53-0020af0ba770");
        public static readonly Guid YUY2 = new Guid("32595559-0000-0010-8000-00AA00389B71");
        public static readonly Guid MJPG = new Guid("47504A4D-0000-0010-8000-00AA00389B71");
    }

    public static class FormatType
    {
        public static readonly Guid VideoInfo = new Guid("05589f80-c356-11ce-bf01-00aa0055595a");
    }

    public static class PinCategory
    {
        public static readonly Guid Capture = new Guid("fb6c4281-0353-11d1-905f-0000c0cc16ba");
    }

    public class DsDevice : IDisposable
    {
        public const string ImageVariable = "DSHOW_STANDIN_IMAGE";

        internal DsDevice(string name, string path) { Name = name; DevicePath = path; Mon = path; }

        public string Name { get; private set; }
        public string DevicePath { get; private set; }
        /// <summary>The device's moniker; here the image file it shows.</summary>
        public object Mon { get; private set; }

        /// <summary>
        /// Other categories give an empty array, where DirectShowLib enumerates the system's
        /// devices of that category.
        /// </summary>
        public static DsDevice[] GetDevicesOfCat(Guid category)
        {
            string image = Environment.GetEnvironmentVariable(ImageVariable);
            if (category != FilterCategory.VideoInputDevice || string.IsNullOrEmpty(image) || !File.Exists(image))
                return new DsDevice[0];
            return new[] { new DsDevice("Cámara de imagen (" + Path.GetFileName(image) + ")", image) };
        }

        public void Dispose() { }
    }

    [StructLayout(LayoutKind.Sequential)]
    public class BitmapInfoHeader
    {
        public int Size = 40;
        public int Width;
        public int Height;
        public short Planes = 1;
        public short BitCount;
        public int Compression;
        public int ImageSize;
        public int XPelsPerMeter;
        public int YPelsPerMeter;
        public int ClrUsed;
        public int ClrImportant;
    }

    [StructLayout(LayoutKind.Sequential)]
    public class VideoInfoHeader
    {
        public Rectangle SrcRect;
        public Rectangle TargetRect;
        public int BitRate;
        public int BitErrorRate;
        public long AvgTimePerFrame;
        [MarshalAs(UnmanagedType.Struct)] public BitmapInfoHeader BmiHeader = new BitmapInfoHeader();
    }

    /// <summary>
    /// Lacks DirectShowLib's fixedSizeSamples, temporalCompression, sampleSize and unkPtr fields,
    /// so this layout differs from AM_MEDIA_TYPE.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public class AMMediaType
    {
        public Guid majorType;
        public Guid subType;
        public Guid formatType;
        public int formatSize;
        public IntPtr formatPtr;
    }

    public static class DsUtils
    {
        public static void FreeAMMediaType(AMMediaType mt)
        {
            if (mt.formatPtr != IntPtr.Zero) Marshal.FreeCoTaskMem(mt.formatPtr);
            mt.formatPtr = IntPtr.Zero;
            mt.formatSize = 0;
        }
    }

    public interface IBaseFilter { }

    public interface IGraphBuilder
    {
        int AddFilter(IBaseFilter filter, string name);
    }

    public interface IFilterGraph2 : IGraphBuilder
    {
        int AddSourceFilterForMoniker(object moniker, object bindCtx, string name, out IBaseFilter filter);
    }

    public interface IMediaControl
    {
        int Run();
        int Stop();
    }

    public interface IVideoWindow
    {
        int put_Owner(IntPtr owner);
        int SetWindowPosition(int left, int top, int width, int height);
    }

    public interface ISampleGrabberCB
    {
        int SampleCB(double sampleTime, IntPtr sample);
        int BufferCB(double sampleTime, IntPtr buffer, int bufferLen);
    }

    public interface ISampleGrabber
    {
        int SetMediaType(AMMediaType type);
        int GetConnectedMediaType(AMMediaType type);
        int SetBufferSamples(bool bufferThem);
        int SetCallback(ISampleGrabberCB callback, int whichMethodToCallback);
    }

    public interface ICaptureGraphBuilder2
    {
        int SetFiltergraph(IGraphBuilder graph);
        int RenderStream(Guid pinCategory, Guid mediaType, object source, IBaseFilter compressor, IBaseFilter renderer);
    }

    class ImageSource : IBaseFilter
    {
        internal readonly string File;
        internal ImageSource(string file) { File = file; }
    }

    public class SampleGrabber : IBaseFilter, ISampleGrabber
    {
        internal AMMediaType Requested;
        internal VideoInfoHeader Connected;
        internal ISampleGrabberCB Callback;

        public int SetMediaType(AMMediaType type) { Requested = type; return 0; }

        public int GetConnectedMediaType(AMMediaType type)
        {
            if (Connected == null) return unchecked((int)0x80040209); // VFW_E_NOT_CONNECTED
            type.majorType = MediaType.Video;
            type.subType = Requested.subType;
            type.formatType = FormatType.VideoInfo;
            type.formatSize = Marshal.SizeOf(typeof(VideoInfoHeader));
            type.formatPtr = Marshal.AllocCoTaskMem(type.formatSize);
            Marshal.StructureToPtr(Connected, type.formatPtr, false);
            return 0;
        }

        /// <summary>
        /// The flag is ignored; DirectShow's grabber keeps a copy of each sample only when it is
        /// true.
        /// </summary>
        public int SetBufferSamples(bool bufferThem) { return 0; }

        /// <summary>
        /// whichMethodToCallback is ignored and frames always go to BufferCB, where DirectShow
        /// calls SampleCB for 0.
        /// </summary>
        public int SetCallback(ISampleGrabberCB callback, int whichMethodToCallback) { Callback = callback; return 0; }
    }

    public class CaptureGraphBuilder2 : ICaptureGraphBuilder2
    {
        FilterGraph graph;

        public int SetFiltergraph(IGraphBuilder graph) { this.graph = graph as FilterGraph; return 0; }

        /// <summary>Connects the device to the grabber. Only RGB24 and RGB32 are offered; any other
        /// subtype, or a size the grabber does not name, fails as a real device would.</summary>
        public int RenderStream(Guid pinCategory, Guid mediaType, object source, IBaseFilter compressor, IBaseFilter renderer)
        {
            // pinCategory, mediaType and renderer are ignored, where DirectShow adds a default
            // renderer when renderer is null.
            var src = source as ImageSource;
            var grabber = compressor as SampleGrabber;
            if (graph == null || src == null || grabber == null || grabber.Requested == null) return unchecked((int)0x80004005);
            var mt = grabber.Requested;
            if (mt.subType != MediaSubType.RGB24 && mt.subType != MediaSubType.RGB32) return unchecked((int)0x80040207); // VFW_E_NO_ACCEPTABLE_TYPES
            var vih = new VideoInfoHeader();
            if (mt.formatPtr != IntPtr.Zero) Marshal.PtrToStructure(mt.formatPtr, vih);
            if (vih.BmiHeader.Width <= 0 || vih.BmiHeader.Height <= 0) return unchecked((int)0x80040207);
            vih.BmiHeader.BitCount = (short)(mt.subType == MediaSubType.RGB24 ? 24 : 32);
            vih.BmiHeader.ImageSize = Stride(vih.BmiHeader) * vih.BmiHeader.Height;
            if (vih.AvgTimePerFrame <= 0) vih.AvgTimePerFrame = 10000000 / 15;
            grabber.Connected = vih;
            graph.Connect(src, grabber);
            return 0;
        }

        internal static int Stride(BitmapInfoHeader h) { return ((h.Width * h.BitCount / 8) + 3) & ~3; }
    }

    public class FilterGraph : IFilterGraph2, IMediaControl, IVideoWindow, IDisposable
    {
        ImageSource source;
        SampleGrabber grabber;
        IntPtr owner;
        Rectangle position;
        System.Threading.Timer timer;
        byte[] frame;
        Bitmap preview;
        double time;

        public int AddFilter(IBaseFilter filter, string name) { return 0; }

        public int AddSourceFilterForMoniker(object moniker, object bindCtx, string name, out IBaseFilter filter)
        {
            filter = null;
            var file = moniker as string;
            if (file == null || !File.Exists(file)) return unchecked((int)0x800401E4); // MK_E_SYNTAX
            filter = new ImageSource(file);
            return 0;
        }

        internal void Connect(ImageSource src, SampleGrabber grab) { source = src; grabber = grab; }

        public int Run()
        {
            if (grabber == null || grabber.Connected == null) return unchecked((int)0x80040209);
            var h = grabber.Connected.BmiHeader;
            var format = h.BitCount == 24 ? PixelFormat.Format24bppRgb : PixelFormat.Format32bppRgb;
            using (var image = Image.FromFile(source.File))
            using (var scaled = new Bitmap(h.Width, h.Height, format))
            {
                using (var g = Graphics.FromImage(scaled)) g.DrawImage(image, 0, 0, h.Width, h.Height);
                preview = new Bitmap(scaled);
                scaled.RotateFlip(RotateFlipType.RotateNoneFlipY); // DirectShow RGB frames are bottom-up
                var data = scaled.LockBits(new Rectangle(0, 0, h.Width, h.Height), ImageLockMode.ReadOnly, format);
                int stride = CaptureGraphBuilder2.Stride(h);
                frame = new byte[stride * h.Height];
                for (int y = 0; y < h.Height; y++)
                    Marshal.Copy(data.Scan0 + y * data.Stride, frame, y * stride, stride);
                scaled.UnlockBits(data);
            }
            int period = (int)Math.Max(1, grabber.Connected.AvgTimePerFrame / 10000);
            // Frames come from a thread-pool timer: the default AvgTimePerFrame of 666666 gives a
            // 66 ms period, and each tick resends the same bytes with the sample time advanced by
            // 0.066 s.
            timer = new System.Threading.Timer(_ => Deliver(period / 1000.0), null, 0, period);
            return 0;
        }

        void Deliver(double step)
        {
            var cb = grabber.Callback;
            byte[] f = frame;
            if (cb == null || f == null) return;
            var handle = GCHandle.Alloc(f, GCHandleType.Pinned);
            try { cb.BufferCB(time, handle.AddrOfPinnedObject(), f.Length); }
            finally { handle.Free(); }
            time += step;
            ShowPreview();
        }

        /// <summary>
        /// Where DirectShow's video window becomes a child of the owner and keeps drawing, this
        /// sets the Image of a PictureBox owner once, and only while that Image is null.
        /// </summary>
        void ShowPreview()
        {
            if (owner == IntPtr.Zero || preview == null) return;
            var box = Control.FromHandle(owner) as PictureBox;
            if (box == null || box.IsDisposed || !box.IsHandleCreated || box.Image != null) return;
            try { box.BeginInvoke((MethodInvoker)(() => { if (box.Image == null) box.Image = new Bitmap(preview); })); }
            catch (InvalidOperationException) { }
        }

        public int Stop()
        {
            var t = timer;
            timer = null;
            if (t != null)
            {
                using (var done = new ManualResetEvent(false)) { t.Dispose(done); done.WaitOne(1000); }
            }
            return 0;
        }

        public int put_Owner(IntPtr owner) { this.owner = owner; return 0; }

        public int SetWindowPosition(int left, int top, int width, int height)
        {
            position = new Rectangle(left, top, width, height);
            return 0;
        }

        public void Dispose()
        {
            Stop();
            frame = null;
            if (preview != null) preview.Dispose();
            preview = null;
        }
    }
}
