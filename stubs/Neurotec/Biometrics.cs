// Stand-in for the fingerprint SDK's extraction and matching (Neurotec.Biometrics). A template holds a
// small feature vector computed from the grayscale pixels: the image is cut into a 16 x 16 grid, the
// mean gray level of each cell is taken and the 256 values are normalised (mean 0, deviation 1). Two
// templates are scored by the correlation of their vectors: the same image scores 100, an image that is
// not like it scores 0.
using System;
using System.Collections.ObjectModel;
using Neurotec.Collections.ObjectModel;
using Neurotec.Images;

namespace Neurotec.Biometrics
{
    public enum NFPosition
    {
        Unknown = 0
    }

    public enum NFImpressionType
    {
        LiveScanPlain = 0
    }

    public enum NfeExtractionStatus
    {
        None = 0,
        TemplateCreated = 1,
        QualityCheckFailed = 2,
        GeneralizationFailed = 3
    }

    /// <summary>A fingerprint template.</summary>
    public sealed class NFRecord : IDisposable, ICloneable
    {
        internal const int Grid = 16;
        private static readonly byte[] Magic = { (byte)'N', (byte)'F', (byte)'R', 1 };

        internal readonly double[] features;
        internal readonly int width;
        internal readonly int height;

        internal NFRecord(double[] features, int width, int height)
        {
            this.features = features;
            this.width = width;
            this.height = height;
        }

        /// <summary>Reads a template saved by Save.</summary>
        public NFRecord(byte[] buffer)
        {
            if (buffer == null || buffer.Length != 8 + Grid * Grid || buffer[0] != Magic[0] || buffer[1] != Magic[1] || buffer[2] != Magic[2] || buffer[3] != Magic[3])
                throw new ArgumentException("El arreglo no contiene una plantilla de huella.", "buffer");
            width = BitConverter.ToUInt16(buffer, 4);
            height = BitConverter.ToUInt16(buffer, 6);
            features = new double[Grid * Grid];
            for (int i = 0; i < features.Length; i++)
                features[i] = (sbyte)buffer[8 + i] / 32.0;
        }

        /// <summary>Magic, width and height of the source image, then one signed byte per cell (value x 32).</summary>
        public byte[] Save()
        {
            byte[] buffer = new byte[8 + Grid * Grid];
            Array.Copy(Magic, buffer, 4);
            Array.Copy(BitConverter.GetBytes((ushort)width), 0, buffer, 4, 2);
            Array.Copy(BitConverter.GetBytes((ushort)height), 0, buffer, 6, 2);
            for (int i = 0; i < features.Length; i++)
                buffer[8 + i] = (byte)(sbyte)Math.Max(-127, Math.Min(127, Math.Round(features[i] * 32)));
            return buffer;
        }

        public object Clone()
        {
            return new NFRecord((double[])features.Clone(), width, height);
        }

        public void Dispose()
        {
        }

        /// <summary>Normalises values to mean 0 and deviation 1; false when they are (nearly) all alike.</summary>
        internal static bool Normalize(double[] values, double minDeviation)
        {
            double mean = 0;
            foreach (double v in values) mean += v;
            mean /= values.Length;
            double variance = 0;
            foreach (double v in values) variance += (v - mean) * (v - mean);
            double deviation = Math.Sqrt(variance / values.Length);
            if (deviation < minDeviation) return false;
            for (int i = 0; i < values.Length; i++) values[i] = (values[i] - mean) / deviation;
            return true;
        }

        /// <summary>Correlation of two normalised vectors, from -1 to 1.</summary>
        internal static double Likeness(NFRecord a, NFRecord b)
        {
            double sum = 0;
            for (int i = 0; i < a.features.Length; i++) sum += a.features[i] * b.features[i];
            return sum / a.features.Length;
        }

        /// <summary>The cells drawn back as a grayscale image of the source's size.</summary>
        internal NGrayscaleImage ToImage()
        {
            NGrayscaleImage image = new NGrayscaleImage(width, height, 500, 500);
            for (int y = 0; y < height; y++)
                for (int x = 0; x < width; x++)
                {
                    double v = features[(y * Grid / height) * Grid + x * Grid / width];
                    image.pixels[y * width + x] = (byte)Math.Max(0, Math.Min(255, 128 + v * 48));
                }
            return image;
        }
    }

    public sealed class NFExtractor : IDisposable
    {
        /// <summary>Gray levels (0-255) by which the cells must differ for a usable print.</summary>
        private const double MinDeviation = 4;
        /// <summary>Likeness every sample must have with the generalized template.</summary>
        private const double GeneralizationLikeness = 0.8;

        /// <summary>The template of the image, or null (QualityCheckFailed) when the image shows no print.</summary>
        public NFRecord Extract(NGrayscaleImage image, NFPosition position, NFImpressionType impressionType, out NfeExtractionStatus extractionStatus)
        {
            if (image == null) throw new ArgumentNullException("image");
            int grid = NFRecord.Grid;
            if (image.Width < grid || image.Height < grid)
            {
                extractionStatus = NfeExtractionStatus.QualityCheckFailed;
                return null;
            }
            double[] sums = new double[grid * grid];
            int[] counts = new int[grid * grid];
            for (int y = 0; y < image.Height; y++)
                for (int x = 0; x < image.Width; x++)
                {
                    int cell = (y * grid / image.Height) * grid + x * grid / image.Width;
                    sums[cell] += image.pixels[y * image.Width + x];
                    counts[cell]++;
                }
            for (int i = 0; i < sums.Length; i++) sums[i] /= counts[i];
            if (!NFRecord.Normalize(sums, MinDeviation))
            {
                extractionStatus = NfeExtractionStatus.QualityCheckFailed;
                return null;
            }
            extractionStatus = NfeExtractionStatus.TemplateCreated;
            return new NFRecord(sums, image.Width, image.Height);
        }

        /// <summary>
        /// One template from several samples of the same finger: the mean of their vectors. baseTemplateIndex
        /// is the sample most like it. Fails (null) when a sample is not like the others.
        /// </summary>
        public NFRecord Generalize(NFRecord[] records, out NfeExtractionStatus status, out int baseTemplateIndex)
        {
            if (records == null || records.Length == 0) throw new ArgumentException("Sin plantillas.", "records");
            double[] mean = new double[records[0].features.Length];
            foreach (NFRecord record in records)
                for (int i = 0; i < mean.Length; i++) mean[i] += record.features[i];
            baseTemplateIndex = 0;
            status = NfeExtractionStatus.GeneralizationFailed;
            if (!NFRecord.Normalize(mean, 1e-9)) return null;
            NFRecord result = new NFRecord(mean, records[0].width, records[0].height);
            double best = double.MinValue;
            for (int r = 0; r < records.Length; r++)
            {
                double likeness = NFRecord.Likeness(records[r], result);
                if (likeness < GeneralizationLikeness) return null;
                if (likeness > best)
                {
                    best = likeness;
                    baseTemplateIndex = r;
                }
            }
            status = NfeExtractionStatus.TemplateCreated;
            return result;
        }

        public void Dispose()
        {
        }
    }

    /// <summary>1:N identification: IdentifyStart takes the probe, each IdentifyNext scores one stored template.</summary>
    public sealed class NMatcher : IDisposable
    {
        /// <summary>Likeness below which two templates do not match (score 0).</summary>
        private const double MatchingLikeness = 0.85;

        private NFRecord probe;

        public void IdentifyStart(byte[] template)
        {
            probe = new NFRecord(template);
        }

        /// <summary>0 when the templates do not match, else the likeness in percent (same image: 100).</summary>
        public int IdentifyNext(byte[] template)
        {
            if (probe == null) throw new InvalidOperationException("IdentifyStart no fue llamado.");
            double likeness = NFRecord.Likeness(probe, new NFRecord(template));
            return likeness < MatchingLikeness ? 0 : (int)Math.Round(likeness * 100);
        }

        public void IdentifyEnd()
        {
            probe = null;
        }

        public void Dispose()
        {
            probe = null;
        }
    }

    /// <summary>A finger: its image and the image reduced to black and white.</summary>
    public class NFinger
    {
        private NImage image;
        private readonly Func<NImage> getImage;
        private readonly Action<NImage> setImage;

        public NFinger()
        {
        }

        /// <summary>A finger whose image is kept by another object (a view).</summary>
        internal NFinger(Func<NImage> getImage, Action<NImage> setImage)
        {
            this.getImage = getImage;
            this.setImage = setImage;
        }

        public NImage Image
        {
            get { return getImage != null ? getImage() : image; }
            set { if (setImage != null) setImage(value); else image = value; }
        }

        /// <summary>Pixels darker than the image's mean become black, the others white; null without an image.</summary>
        public NImage BinarizedImage
        {
            get
            {
                NImage source = Image;
                if (source == null) return null;
                NImage gray = NImage.FromImage(NPixelFormat.Grayscale, 0, source.HorzResolution, source.VertResolution, source);
                long sum = 0;
                foreach (byte b in gray.pixels) sum += b;
                long mean = gray.pixels.Length == 0 ? 0 : sum / gray.pixels.Length;
                for (int i = 0; i < gray.pixels.Length; i++) gray.pixels[i] = gray.pixels[i] < mean ? (byte)0 : (byte)255;
                return gray;
            }
        }
    }

    /// <summary>A person's biometric data: here only fingers.</summary>
    public class NSubject
    {
        private readonly NCollection<NFinger> fingers = new NCollection<NFinger>();

        public NCollection<NFinger> Fingers
        {
            get { return fingers; }
        }

        /// <summary>Adds a finger whose image is drawn from the template's feature cells.</summary>
        public void SetTemplateBuffer(byte[] template)
        {
            NFinger finger = new NFinger();
            finger.Image = new NFRecord(template).ToImage();
            fingers.Add(finger);
        }
    }
}

namespace Neurotec.Collections.ObjectModel
{
    public class NCollection<T> : Collection<T>
    {
    }
}
