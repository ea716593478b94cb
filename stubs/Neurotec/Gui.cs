// Stand-in for the fingerprint SDK's WinForms views (Neurotec.Biometrics.Gui): NFView shows a print
// (its image or the extraction result), NFingerView a finger's image. Minutiae, trees and their colours
// are kept as set but not drawn: the stand-in's templates hold no minutiae.
using System.Drawing;
using System.Windows.Forms;
using Neurotec.Images;

namespace Neurotec.Biometrics.Gui
{
    public enum MinutiaNumberDiplayFormat
    {
        None = 0,
        DontDisplay = 0
    }

    public enum ShownImage
    {
        Original = 0,
        Result = 1
    }

    public class NFView : Panel
    {
        private Bitmap image;
        private Bitmap resultImage;
        private ShownImage shownImage = ShownImage.Result;

        public NFView()
        {
            DoubleBuffered = true;
        }

        public Bitmap Image
        {
            get { return image; }
            set { image = value; Invalidate(); }
        }

        public Bitmap ResultImage
        {
            get { return resultImage; }
            set { resultImage = value; Invalidate(); }
        }

        /// <summary>Which image is drawn when both are set.</summary>
        public ShownImage ShownImage
        {
            get { return shownImage; }
            set { shownImage = value; Invalidate(); }
        }

        public NFRecord Template { get; set; }
        public object Tree { get; set; }
        public bool ShowMinutiae { get; set; }
        public Color MinutiaColor { get; set; }
        public Color NeighborMinutiaColor { get; set; }
        public Color SelectedMinutiaColor { get; set; }
        public Color SelectedSingularPointColor { get; set; }
        public Color SingularPointColor { get; set; }
        public Color TreeColor { get; set; }
        public MinutiaNumberDiplayFormat TreeMinutiaNumberDiplayFormat { get; set; }
        public Font TreeMinutiaNumberFont { get; set; }
        public double TreeWidth { get; set; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Bitmap shown = shownImage == ShownImage.Result && resultImage != null ? resultImage : image;
            if (shown != null) e.Graphics.DrawImage(shown, ClientRectangle);
        }
    }

    /// <summary>A picture box showing Finger.Image: setting the finger's image sets the picture, and back.</summary>
    public class NFingerView : PictureBox
    {
        private readonly NFinger finger;

        public NFingerView()
        {
            SizeMode = PictureBoxSizeMode.Zoom;
            finger = new NFinger(
                delegate { return base.Image == null ? null : NImage.FromBitmap(new Bitmap(base.Image)); },
                delegate(NImage value) { base.Image = value == null ? null : value.ToBitmap(); });
        }

        public NFinger Finger
        {
            get { return finger; }
        }

        public Color BoundingRectColor { get; set; }
        public Color MinutiaColor { get; set; }
        public Color NeighborMinutiaColor { get; set; }
        public Color ResultImageColor { get; set; }
        public Color SelectedMinutiaColor { get; set; }
        public Color SelectedSingularPointColor { get; set; }
        public Color SingularPointColor { get; set; }
        public Color TreeColor { get; set; }
        public MinutiaNumberDiplayFormat TreeMinutiaNumberDiplayFormat { get; set; }
        public Font TreeMinutiaNumberFont { get; set; }
        public double TreeWidth { get; set; }
    }
}
