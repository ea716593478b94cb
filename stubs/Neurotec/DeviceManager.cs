// Stand-in for the fingerprint SDK's scanner manager (Neurotec.DeviceManager). Its one scanner module,
// "Archivos", reads prints from image files: the scanner is present while the folder named by the
// setting FPScannerImages (appSettings of the program's .config, else the environment variable of
// that name) exists, and while it captures, every image file put (or rewritten) in that folder is a
// finger placed on it: FingerPlaced, ImageScanned with the file's grayscale image, FingerRemoved.
// Events reach the owner form's thread.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Configuration;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using Neurotec.Images;

namespace Neurotec.DeviceManager
{
    public delegate void FPScannerManScannerEventHandler(object sender, FPScannerManScannerEventArgs e);

    public class FPScannerManScannerEventArgs : EventArgs
    {
        public FPScannerManScannerEventArgs(FPScanner scanner)
        {
            Scanner = scanner;
        }

        public FPScanner Scanner { get; private set; }
    }

    public delegate void FPScannerImageScannedEventHandler(object sender, FPScannerImageScannedEventArgs e);

    public class FPScannerImageScannedEventArgs : EventArgs
    {
        public FPScannerImageScannedEventArgs(NGrayscaleImage image)
        {
            Image = image;
        }

        public NGrayscaleImage Image { get; private set; }
    }

    public sealed class FPScannerMan : IDisposable
    {
        private const string FileModule = "Archivos";
        private const string FolderSetting = "FPScannerImages";

        private readonly Control owner;
        private readonly bool fileModule;
        private readonly List<FPScanner> scanners = new List<FPScanner>();
        private System.Threading.Timer timer;
        private int polling;

        public event FPScannerManScannerEventHandler ScannerAdded;
        public event FPScannerManScannerEventHandler ScannerRemoved;

        /// <summary>modules: the ';'-separated modules to load, all of them when empty.</summary>
        public FPScannerMan(string modules, Control owner)
        {
            this.owner = owner;
            fileModule = string.IsNullOrEmpty(modules)
                || Array.Exists(modules.Split(';'), m => string.Equals(m.Trim(), FileModule, StringComparison.OrdinalIgnoreCase));
            string folder = Folder();
            if (folder != null) scanners.Add(new FPScanner(this, folder));
            timer = new System.Threading.Timer(Poll, null, 500, 500);
        }

        public static string GetAvailableModules()
        {
            return FileModule;
        }

        public ReadOnlyCollection<FPScanner> Scanners
        {
            get { lock (scanners) return new List<FPScanner>(scanners).AsReadOnly(); }
        }

        private string Folder()
        {
            if (!fileModule) return null;
            string folder = ConfigurationManager.AppSettings[FolderSetting];
            if (string.IsNullOrEmpty(folder)) folder = Environment.GetEnvironmentVariable(FolderSetting);
            return !string.IsNullOrEmpty(folder) && Directory.Exists(folder) ? folder : null;
        }

        private void Poll(object state)
        {
            if (Interlocked.Exchange(ref polling, 1) == 1) return;
            try
            {
                string folder = Folder();
                FPScanner current;
                lock (scanners) current = scanners.Count > 0 ? scanners[0] : null;
                if (current != null && current.Folder != folder)
                {
                    lock (scanners) scanners.Remove(current);
                    current.IsCapturing = false;
                    Raise(delegate { if (ScannerRemoved != null) ScannerRemoved(this, new FPScannerManScannerEventArgs(current)); });
                    current = null;
                }
                if (current == null && folder != null)
                {
                    FPScanner added = new FPScanner(this, folder);
                    lock (scanners) scanners.Add(added);
                    Raise(delegate { if (ScannerAdded != null) ScannerAdded(this, new FPScannerManScannerEventArgs(added)); });
                }
                else if (current != null && current.IsCapturing)
                {
                    current.Poll();
                }
            }
            finally
            {
                polling = 0;
            }
        }

        /// <summary>Runs the action on the owner's thread when it has a window, else here.</summary>
        internal void Raise(MethodInvoker action)
        {
            if (owner != null && owner.IsHandleCreated && !owner.IsDisposed)
            {
                try { owner.BeginInvoke(action); }
                catch (InvalidOperationException) { }
            }
            else
            {
                action();
            }
        }

        public void Dispose()
        {
            if (timer != null) timer.Dispose();
            timer = null;
            lock (scanners)
            {
                foreach (FPScanner scanner in scanners) scanner.IsCapturing = false;
            }
        }
    }

    public sealed class FPScanner
    {
        private static readonly string[] Extensions = { ".bmp", ".png", ".jpg", ".jpeg", ".tif", ".tiff", ".gif" };

        private readonly FPScannerMan manager;
        private readonly Dictionary<string, DateTime> seen = new Dictionary<string, DateTime>();
        private volatile bool capturing;

        public event EventHandler IsCapturingChanged;
        public event EventHandler FingerPlaced;
        public event EventHandler FingerRemoved;
        public event FPScannerImageScannedEventHandler ImageScanned;

        internal FPScanner(FPScannerMan manager, string folder)
        {
            this.manager = manager;
            Folder = folder;
        }

        internal string Folder { get; private set; }

        public string Id
        {
            get { return "Archivos: " + Folder; }
        }

        public bool IsCapturing
        {
            get { return capturing; }
            internal set { capturing = value; }
        }

        /// <summary>Files already in the folder are not scanned; only those put there from now on.</summary>
        public void StartCapturing()
        {
            if (!Directory.Exists(Folder)) throw new IOException("El lector no está conectado: " + Folder);
            lock (seen)
            {
                seen.Clear();
                foreach (string file in Directory.GetFiles(Folder)) seen[file] = File.GetLastWriteTimeUtc(file);
            }
            capturing = true;
            manager.Raise(delegate { if (IsCapturingChanged != null) IsCapturingChanged(this, EventArgs.Empty); });
        }

        public void StopCapturing()
        {
            capturing = false;
            manager.Raise(delegate { if (IsCapturingChanged != null) IsCapturingChanged(this, EventArgs.Empty); });
        }

        internal void Poll()
        {
            string[] files;
            try { files = Directory.GetFiles(Folder); }
            catch (IOException) { return; }
            Array.Sort(files, StringComparer.Ordinal);
            foreach (string file in files)
            {
                if (Array.IndexOf(Extensions, Path.GetExtension(file).ToLowerInvariant()) < 0) continue;
                DateTime written = File.GetLastWriteTimeUtc(file);
                DateTime last;
                lock (seen)
                {
                    if (seen.TryGetValue(file, out last) && last == written) continue;
                }
                NGrayscaleImage image;
                try
                {
                    using (FileStream stream = new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read))
                    using (Bitmap bitmap = new Bitmap(stream))
                    {
                        NImage rgb = NImage.FromBitmap(bitmap);
                        image = (NGrayscaleImage)NImage.FromImage(NPixelFormat.Grayscale, 0, rgb.HorzResolution, rgb.VertResolution, rgb);
                    }
                }
                catch (IOException)
                {
                    continue; // still being written: read at the next poll
                }
                catch (ArgumentException)
                {
                    image = null; // not an image
                }
                lock (seen) seen[file] = written;
                if (image == null || !capturing) continue;
                manager.Raise(delegate
                {
                    if (FingerPlaced != null) FingerPlaced(this, EventArgs.Empty);
                    if (ImageScanned != null) ImageScanned(this, new FPScannerImageScannedEventArgs(image));
                    if (FingerRemoved != null) FingerRemoved(this, EventArgs.Empty);
                });
            }
        }
    }
}
