// Stand-in for the fingerprint SDK's images (Neurotec.Images): images held as plain pixel arrays,
// made from and turned back into System.Drawing bitmaps.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace Neurotec.Images
{
    public enum NPixelFormat
    {
        Grayscale = 1,
        Rgb = 2
    }

    public struct NRgb
    {
        public byte Red;
        public byte Green;
        public byte Blue;

        public NRgb(byte red, byte green, byte blue)
        {
            Red = red;
            Green = green;
            Blue = blue;
        }
    }

    /// <summary>An image of Width x Height pixels, one byte per pixel (grayscale) or three (RGB).</summary>
    public class NImage : IDisposable, ICloneable
    {
        internal int width;
        internal int height;
        internal byte[] pixels;

        internal NImage(NPixelFormat format, int width, int height, float horzResolution, float vertResolution)
        {
            PixelFormat = format;
            this.width = width;
            this.height = height;
            HorzResolution = horzResolution;
            VertResolution = vertResolution;
            pixels = new byte[width * height * (format == NPixelFormat.Grayscale ? 1 : 3)];
        }

        public NPixelFormat PixelFormat { get; private set; }
        public int Width { get { return width; } }
        public int Height { get { return height; } }
        public float HorzResolution { get; private set; }
        public float VertResolution { get; private set; }

        public static NImage FromBitmap(Bitmap bitmap)
        {
            if (bitmap == null) throw new ArgumentNullException("bitmap");
            NImage image = new NImage(NPixelFormat.Rgb, bitmap.Width, bitmap.Height, bitmap.HorizontalResolution, bitmap.VerticalResolution);
            using (Bitmap rgb = bitmap.Clone(new Rectangle(0, 0, bitmap.Width, bitmap.Height), System.Drawing.Imaging.PixelFormat.Format24bppRgb))
            {
                BitmapData data = rgb.LockBits(new Rectangle(0, 0, rgb.Width, rgb.Height), ImageLockMode.ReadOnly, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
                byte[] row = new byte[data.Stride];
                for (int y = 0; y < image.height; y++)
                {
                    Marshal.Copy(new IntPtr(data.Scan0.ToInt64() + (long)y * data.Stride), row, 0, data.Stride);
                    for (int x = 0; x < image.width; x++)
                    {
                        // Bitmap rows are B, G, R.
                        int i = (y * image.width + x) * 3;
                        image.pixels[i] = row[x * 3 + 2];
                        image.pixels[i + 1] = row[x * 3 + 1];
                        image.pixels[i + 2] = row[x * 3];
                    }
                }
                rgb.UnlockBits(data);
            }
            return image;
        }

        /// <summary>Converts the image to the pixel format with the given resolution (stride 0: packed rows).</summary>
        public static NImage FromImage(NPixelFormat pixelFormat, int stride, float horzResolution, float vertResolution, NImage image)
        {
            if (image == null) throw new ArgumentNullException("image");
            // The stride argument is not used, so result rows are always packed, as with stride 0.
            // In the SDK, a larger stride leaves padding at the end of each row.
            NImage result = pixelFormat == NPixelFormat.Grayscale
                ? new NGrayscaleImage(image.width, image.height, horzResolution, vertResolution)
                : new NImage(pixelFormat, image.width, image.height, horzResolution, vertResolution);
            for (int p = 0; p < image.width * image.height; p++)
            {
                if (pixelFormat == NPixelFormat.Grayscale)
                    result.pixels[p] = image.GrayAt(p);
                else if (image.PixelFormat == NPixelFormat.Grayscale)
                    result.pixels[p * 3] = result.pixels[p * 3 + 1] = result.pixels[p * 3 + 2] = image.pixels[p];
                else
                    Array.Copy(image.pixels, p * 3, result.pixels, p * 3, 3);
            }
            return result;
        }

        internal byte GrayAt(int p)
        {
            if (PixelFormat == NPixelFormat.Grayscale) return pixels[p];
            return (byte)((pixels[p * 3] * 299 + pixels[p * 3 + 1] * 587 + pixels[p * 3 + 2] * 114) / 1000);
        }

        public Bitmap ToBitmap()
        {
            Bitmap bitmap = new Bitmap(width, height, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
            if (HorzResolution > 0 && VertResolution > 0) bitmap.SetResolution(HorzResolution, VertResolution);
            BitmapData data = bitmap.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
            byte[] row = new byte[data.Stride];
            for (int y = 0; y < height; y++)
            {
                for (int x = 0; x < width; x++)
                {
                    int p = y * width + x;
                    bool gray = PixelFormat == NPixelFormat.Grayscale;
                    row[x * 3 + 2] = gray ? pixels[p] : pixels[p * 3];
                    row[x * 3 + 1] = gray ? pixels[p] : pixels[p * 3 + 1];
                    row[x * 3] = gray ? pixels[p] : pixels[p * 3 + 2];
                }
                Marshal.Copy(row, 0, new IntPtr(data.Scan0.ToInt64() + (long)y * data.Stride), data.Stride);
            }
            bitmap.UnlockBits(data);
            return bitmap;
        }

        public virtual object Clone()
        {
            NImage copy = (NImage)MemberwiseClone();
            copy.pixels = (byte[])pixels.Clone();
            return copy;
        }

        /// <summary>
        /// This frees nothing, because the pixels are a managed array left to the garbage
        /// collector. The SDK's NImage releases its native image here.
        /// </summary>
        public void Dispose()
        {
        }
    }

    public class NGrayscaleImage : NImage
    {
        internal NGrayscaleImage(int width, int height, float horzResolution, float vertResolution)
            : base(NPixelFormat.Grayscale, width, height, horzResolution, vertResolution)
        {
        }
    }

    public static class NImages
    {
        /// <summary>An RGB image whose gray levels run from minColor (black) to maxColor (white).</summary>
        public static NImage GetGrayscaleColorWrapper(NImage image, NRgb minColor, NRgb maxColor)
        {
            NImage result = new NImage(NPixelFormat.Rgb, image.width, image.height, image.HorzResolution, image.VertResolution);
            for (int p = 0; p < image.width * image.height; p++)
            {
                int g = image.GrayAt(p);
                result.pixels[p * 3] = (byte)(minColor.Red + (maxColor.Red - minColor.Red) * g / 255);
                result.pixels[p * 3 + 1] = (byte)(minColor.Green + (maxColor.Green - minColor.Green) * g / 255);
                result.pixels[p * 3 + 2] = (byte)(minColor.Blue + (maxColor.Blue - minColor.Blue) * g / 255);
            }
            return result;
        }

        private const string Formats = "*.bmp;*.png;*.jpg;*.jpeg;*.tif;*.tiff;*.gif";

        public static string GetOpenFileFilterString(bool addAllImage, bool addAllFiles)
        {
            string filter = "BMP (*.bmp)|*.bmp|PNG (*.png)|*.png|JPEG (*.jpg;*.jpeg)|*.jpg;*.jpeg|TIFF (*.tif;*.tiff)|*.tif;*.tiff|GIF (*.gif)|*.gif";
            if (addAllImage) filter = "Todas las imágenes (" + Formats + ")|" + Formats + "|" + filter;
            if (addAllFiles) filter += "|Todos los archivos (*.*)|*.*";
            return filter;
        }

        public static string GetSaveFileFilterString()
        {
            return "BMP (*.bmp)|*.bmp|PNG (*.png)|*.png|JPEG (*.jpg)|*.jpg|TIFF (*.tif)|*.tif";
        }
    }
}
