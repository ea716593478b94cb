/*
 * Connects fingerprint scanners to template extraction and matching, and reports every outcome as
 * an '@'-separated status string written into a TextBox the caller supplies. activate obtains
 * licenses, creates the extractor, matcher and database held in DataPersonal, starts the scanners
 * and then applies a program mode. Images from a scanner, or from RecognizeBitmap, go to OnImage.
 * OnImage checks quality, extracts a template and stores it in per-capture slot arrays; once all
 * slots are filled it may generalize the templates, then dispatches to doEnroll, doIdentify or
 * doVerify. Identify runs an IdentifyStart/IdentifyNext/IdentifyEnd matcher session over the
 * database records behind a cancellable progress form. The slot arrays, count and availableCount
 * are shared state that Clear resets each time EnrollMode is set, and dispose later undoes the
 * activation.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Drawing;
using System.Windows.Forms;
using System.Diagnostics;

using Neurotec.Biometrics;
using Neurotec.Biometrics.Gui;
using Neurotec.Collections.ObjectModel;
using Neurotec.DeviceManager;
using Neurotec.Images;


using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Biometria.Properties;

namespace BELDETOR.Biometria.Personal
{
    /// <summary>
    /// Holds the caller's form and controls plus every piece of capture state, so an instance must
    /// be built through the constructor before activate and before any image arrives.
    /// </summary>
    public class HuellaPersonal
    {
        /// <summary>
        /// Obtained by cargarLicencias and released by cerrarLicencias together with licensesBss.
        /// </summary>
        private IList<string> licensesMain = new List<string>(new string[] { "FingersExtractor", "FingersMatcher" });
        /// <summary>
        /// Obtained in a separate try after licensesMain; licenciasActivas only becomes true when
        /// both lists are obtained.
        /// </summary>
        private IList<string> licensesBss = new List<string>(new string[] { "FingersBSS" });
        /// <summary>
        /// True once StartCapturing succeeds on a scanner; cleared on scanner removal, on a failed
        /// start, when capture stops and when ActivarScanner fails. DispositivoConectado returns
        /// it.
        /// </summary>
        private bool lectorConectado = false;
        /// <summary>
        /// Set by doEnroll from the trimmed txtId text when enrollment succeeds.
        /// </summary>
        private string Id = "";
        private bool licenciasActivas = false;
        /// <summary>
        /// Combined with Settings.FPUseGeneralization in Clear, it decides how many captures are
        /// needed before dispatch.
        /// </summary>
        private bool enrollMode = true;
        /// <summary>
        /// The five arrays below run in parallel, each with length count and indexed by slot
        /// availableCount. They start at length zero, so the first OnImage finds availableCount ==
        /// count (0 == 0) and calls Clear, which sizes them.
        /// </summary>
        NGrayscaleImage[] images = new NGrayscaleImage[0];
        NGrayscaleImage[] resultImages = new NGrayscaleImage[0];
        Bitmap[] bitmaps = new Bitmap[0];
        Bitmap[] resultBitmaps = new Bitmap[0];
        NFRecord[] templates = new NFRecord[0];
        /// <summary>
        /// Number of captures to collect before dispatch: FPGeneralizationTemplates when enrolling
        /// with generalization, otherwise 1.
        /// </summary>
        int count = 0;
        /// <summary>
        /// Count of filled slots. When it reaches count the mode action runs, and the next image
        /// then triggers a full Clear.
        /// </summary>
        int availableCount = 0;
        const string appName = "SDK";
        /// <summary>
        /// nfView1 shows the raw captured bitmap; nfView2 shows the raw bitmap, the tinted result
        /// bitmap and the template.
        /// </summary>
        public NFView nfView1;
        public NFView nfView2;

        private OpenFileDialog openFileDialog;
        private SaveFileDialog saveFileDialog;
        /// <summary>
        /// Disabled while OnImage processes a capture and re-enabled on every path that completes
        /// or returns early after extraction starts.
        /// </summary>
        private Form formaInvocacion;
        private PictureBox picResultado;
        private TextBox txtResultado;
        private TextBox txtId;

        /// <summary>
        /// image and resultImage track the slot currently on display; after generalization they
        /// switch to the slot the extractor picked.
        /// </summary>
        NGrayscaleImage image;
        NGrayscaleImage resultImage;
        /// <summary>
        /// Latest extracted template, or the generalized one. Exposed through Template and
        /// serialized by doEnroll and doIdentify for matching.
        /// </summary>
        NFRecord template;
        /// <summary>
        /// Filled in activate by splitting the semicolon-separated module list and dropping empty
        /// entries.
        /// </summary>
        string[] availableScannerModules;
        /// <summary>
        /// Read from Settings.SelectedFPScanners and passed to the scanner manager in
        /// ActivarScanner.
        /// </summary>
        string selectedScannerModules = string.Empty;

        /// <summary>
        /// Enrolar is 1, so Verificar is 2 and Identificar is 3. These numbers are stored as uint
        /// in Settings.ProgramMode and cast back in activate.
        /// </summary>
        public enum ProgramMode { Enrolar = 1, Verificar, Identificar };
        ProgramMode mode;
        /// <summary>
        /// Passed as the minimum and maximum colors to GetGrayscaleColorWrapper when OnImage builds
        /// the tinted result bitmap.
        /// </summary>
        static readonly NRgb resultImageMinColor = new NRgb(0, 230, 0);
        static readonly NRgb resultImageMaxColor = new NRgb(255, 255, 255);
        /// <summary>
		/// The main entry point for the application.
		/// </summary>
        [STAThread]
        static void Main()
        {
        }

        /// <summary>
        /// Crea los diálogos y las vistas de huella
        /// </summary>
        private void InitializeComponent()
        {
            openFileDialog = new OpenFileDialog();
            saveFileDialog = new SaveFileDialog();
            nfView1 = new NFView();
            nfView2 = new NFView();
            openFileDialog.RestoreDirectory = true;
            saveFileDialog.RestoreDirectory = true;
            nfView1.AutoScroll = true;
            nfView1.BackColor = SystemColors.Control;
            nfView1.BorderStyle = BorderStyle.Fixed3D;
            nfView1.Location = new Point(67, 142);
            nfView1.MinutiaColor = Color.Red;
            nfView1.Name = "nfView1";
            nfView1.NeighborMinutiaColor = Color.Orange;
            nfView1.SelectedMinutiaColor = Color.Magenta;
            nfView1.SelectedSingularPointColor = Color.Magenta;
            nfView1.SingularPointColor = Color.Red;
            nfView1.Size = new Size(79, 69);
            nfView1.TabIndex = 0;
            nfView1.TreeColor = Color.Crimson;
            nfView1.TreeMinutiaNumberDiplayFormat = MinutiaNumberDiplayFormat.DontDisplay;
            nfView1.TreeMinutiaNumberFont = new Font("Arial", 10f);
            nfView1.TreeWidth = 2d;
            nfView2.BackColor = SystemColors.Control;
            nfView2.BorderStyle = BorderStyle.Fixed3D;
            nfView2.DataBindings.Add(new Binding("ShowMinutiae", Settings.Default, "FPShowMinutiae", true, DataSourceUpdateMode.OnPropertyChanged));
            nfView2.DataBindings.Add(new Binding("ShownImage", Settings.Default, "FPShownImage", true, DataSourceUpdateMode.OnPropertyChanged));
            nfView2.Location = new Point(188, 142);
            nfView2.MinutiaColor = Color.Red;
            nfView2.Name = "nfView2";
            nfView2.NeighborMinutiaColor = Color.Orange;
            nfView2.SelectedMinutiaColor = Color.Magenta;
            nfView2.SelectedSingularPointColor = Color.Magenta;
            nfView2.ShowMinutiae = Settings.Default.FPShowMinutiae;
            nfView2.SingularPointColor = Color.Red;
            nfView2.Size = new Size(84, 78);
            nfView2.TabIndex = 1;
            nfView2.TreeColor = Color.Crimson;
            nfView2.TreeMinutiaNumberDiplayFormat = MinutiaNumberDiplayFormat.DontDisplay;
            nfView2.TreeMinutiaNumberFont = new Font("Arial", 10f);
            nfView2.TreeWidth = 2d;
        }

        /// <summary>
        /// Evento detona un evento cuando un escãner ha sido añadido
        /// </summary>
        /// <param name="sender">An "object" that represent sender.</param>
        /// <param name="e">An "FPScannerManScannerEventArgs" that represent the NFingerScanner information.</param>
        private void scannerMan_ScannerAdded(object sender, FPScannerManScannerEventArgs e)
        {
            // OnNewScanner attaches the capture handlers and starts capturing on the new device.
            OnNewScanner(e.Scanner);
        }

        /// <summary>
        /// Evento detona un evento cuando un escãner ha sido retirado
        /// </summary>
        /// <param name="sender">An "object" that represent sender.</param>
        /// <param name="e">An "FPScannerManScannerEventArgs" that represent the NFingerScanner information.</param>
        private void scannerMan_ScannerRemoved(object sender, FPScannerManScannerEventArgs e)
        {
            // Only the flag changes here; the handlers are detached in RemoveScanner, which
            // ActivarScanner and deactivate call.
            lectorConectado = false;
        }

        /// <summary>
        /// Evento que detona la captura de huella
        /// </summary>
        /// <param name="scanner">Scanner.</param>
        private void OnNewScanner(FPScanner scanner)
        {
            // Reset first so the flag reflects the result of this StartCapturing attempt: true on
            // success, false if it throws.
            lectorConectado = false;
            // These four subscriptions are mirrored in RemoveScanner. There, new delegate
            // instances still detach because delegate equality compares target and method.
            scanner.IsCapturingChanged += new EventHandler(scanner_IsCapturingChanged);
            scanner.FingerPlaced += new EventHandler(scanner_FingerPlaced);
            scanner.FingerRemoved += new EventHandler(scanner_FingerRemoved);
            scanner.ImageScanned += new FPScannerImageScannedEventHandler(scanner_ImageScanned);
            try
            {
                scanner.StartCapturing();
                lectorConectado = true;
            }
            catch (Exception ex)
            {
                string error = String.Format("Error iniciando captura en el Lector Biométrico {0}: {1}", scanner.Id, ex.Message);
                // A start failure is reported as Error_Dispositivo with the scanner id and the
                // exception text as description.
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", error, 0, 0);
            }
        }

        /// <summary>
        /// Metodo que cambia el estado para indiciar que se capturo huella
        /// </summary>
        /// <param name="sender">An "object" that represent sender.</param>
        /// <param name="e">An "EventArgs" that represent the event information.</param>
        private void scanner_IsCapturingChanged(object sender, EventArgs e)
        {
            FPScanner scanner = (FPScanner)sender;
        }

        /// <summary>
        /// Metodo que cambia el estado indicando que se coloco el dedo en el escaner
        /// </summary>
        /// <param name="sender">An "object" that represent sender.</param>
        /// <param name="e">An "EventArgs" that represent the event information.</param>
        private void scanner_FingerPlaced(object sender, EventArgs e)
        {
            FPScanner scanner = (FPScanner)sender;
        }

        /// <summary>
        /// Metodo que cambia el estado indicando que se a movido el dedo
        /// </summary>
        /// <param name="sender">An "object" that represent sender.</param>
        /// <param name="e">An "EventArgs" that represent the event information.</param>
        private void scanner_FingerRemoved(object sender, EventArgs e)
        {
            FPScanner scanner = (FPScanner)sender;

        }

        /// <summary>
        /// OObtiene una imagen con el dispositivo 
        /// </summary>
        /// <param name="sender">An "object" that represent sender.</param>
        /// <param name="ea">An "FPScannerImageScannedEventArgs" that represent the event information.</param>
        private void scanner_ImageScanned(object sender, FPScannerImageScannedEventArgs ea)
        {
            FPScanner scanner = (FPScanner)sender;
            // A clone is handed on because OnImage keeps the image in the images slot, and Clear
            // or the next write to that slot disposes it. fromFile is false for live captures.
            OnImage((NGrayscaleImage)ea.Image.Clone(), String.Format("Imagen capturada del Lector Biométrico {0}", scanner.Id), false);

        }

        /// <summary>
        /// Limpia los controles
        /// </summary>
        private void ClearView()
        {
            // Resets only what is displayed and the current image references; the slot arrays and
            // counters are left for Clear.
            nfView1.Image = null;
            nfView1.ResultImage = null;
            nfView1.Template = null;
            nfView1.Tree = null;
            nfView2.Image = null;
            nfView2.ResultImage = null;
            nfView2.Template = null;
            nfView2.Tree = null;
            image = null;
            resultImage = null;
            picResultado.Image = null;
        }

        /// <summary>
        /// Reinicia los controles previos
        /// </summary>
        private void Clear()
        {
            ClearView();
            Settings settings = Settings.Default;
            // For example, enrolling with FPUseGeneralization on and FPGeneralizationTemplates = 3
            // gives count 3; identification, verification or generalization off gives count 1.
            count = enrollMode && settings.FPUseGeneralization ? settings.FPGeneralizationTemplates : 1;
            // Previous images and bitmaps are disposed before the arrays are replaced, because the
            // new arrays drop every reference to them.
            foreach (NGrayscaleImage val in images)
                if (val != null) val.Dispose();
            foreach (NGrayscaleImage val in resultImages)
                if (val != null) val.Dispose();
            foreach (Bitmap val in bitmaps)
                if (val != null) val.Dispose();
            foreach (Bitmap val in resultBitmaps)
                if (val != null) val.Dispose();

            // Arrays are resized to the new count so that slots 0 to count-1 are valid for
            // OnImage.
            images = new NGrayscaleImage[count];
            resultImages = new NGrayscaleImage[count];
            bitmaps = new Bitmap[count];
            resultBitmaps = new Bitmap[count];
            templates = new NFRecord[count];
            availableCount = 0;
            template = null;
            // Clear also blanks the status text, so a status written before a reset does not
            // survive it.
            txtResultado.Text = "";
        }

        /// <summary>
        /// Reinicia los controles al cambiar el modo
        /// </summary>
        private void OnEnrollModeChanged()
        {
            Clear();
        }

        /// <summary>
        /// Evento que detecta el cambio en la imagen
        /// </summary>
        /// <param name="image"> Escaneo sobre la imagen  </param>
        private void OnImage(NGrayscaleImage image, string logText, bool fromFile)
        {
            // If the previous round filled every slot, start a new round with Clear. Otherwise
            // only the view is cleared, so earlier captures are kept. With count 3, the fourth
            // image after three dispatching ones resets everything.
            if (availableCount == count)
            {
                Clear();
            }
            else
            {
                ClearView();
            }
            // HuellaValida runs its own extraction on a copy. A low-quality image only shows a
            // message box and stores nothing.
            if (HuellaValida(image))
            {
                // Every early return below sets Enabled back to true before leaving.
                formaInvocacion.Enabled = false;
                // Whatever occupies the current slot is disposed before being overwritten, since
                // the arrays own their images.
                if (images[availableCount] != null) images[availableCount].Dispose();
                images[availableCount] = image;
                this.image = image;

                if (bitmaps[availableCount] != null) bitmaps[availableCount].Dispose();
                // Both views share the same slot bitmap, which stays owned by the bitmaps array.
                bitmaps[availableCount] = image.ToBitmap();
                nfView1.Image = bitmaps[availableCount];
                nfView2.Image = bitmaps[availableCount];

                // Extract in separate image to show limited in fpView1 the same as in the result.
                NGrayscaleImage image2 = (NGrayscaleImage)image.Clone();

                try
                {
                    NfeExtractionStatus status;
                    // Extraction runs on the clone image2. Any status other than TemplateCreated,
                    // or an exception, reports an error and returns without advancing
                    // availableCount, so the same slot is reused next time.
                    template = DataPersonal.NFExtractor.Extract(image2, NFPosition.Unknown, NFImpressionType.LiveScanPlain, out status);
                    if (status != NfeExtractionStatus.TemplateCreated)
                    {
                        string error = String.Format("Extracción fallida: {0}", status);
                        txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", error, 0, 0);
                        formaInvocacion.Enabled = true;
                        return;
                    }
                }
                catch (Exception ex)
                {
                    string error = String.Format("Error de Extracción: {0}", ex.Message);
                    txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", error, 0, 0);
                    formaInvocacion.Enabled = true;
                    return;
                }

                // image2 becomes this slot's result image, kept alongside the raw image at the
                // same index.
                if (resultImages[availableCount] != null) resultImages[availableCount].Dispose();
                resultImages[availableCount] = image2;
                resultImage = image2;
                // The color wrapper is disposed by using; only the bitmap copied from it is kept
                // in resultBitmaps.
                using (NImage wrapper = NImages.GetGrayscaleColorWrapper(image2, resultImageMinColor, resultImageMaxColor))
                {
                    if (resultBitmaps[availableCount] != null) resultBitmaps[availableCount].Dispose();
                    resultBitmaps[availableCount] = wrapper.ToBitmap();
                }

                // A clone goes into templates, so Generalize works on slot copies while template
                // itself is handed to nfView2.
                templates[availableCount] = (NFRecord)template.Clone();

                nfView2.ResultImage = resultBitmaps[availableCount];
                // The template the view held before is disposed before it is replaced.
                if (nfView2.Template != null) nfView2.Template.Dispose();
                nfView2.Template = template;

                // A null template re-enables the form without counting the slot.
                if (template == null)
                {
                    formaInvocacion.Enabled = true;
                }
                else
                {
                    Settings settings = Settings.Default;

                    // The slot is counted, and the mode action only runs once every slot is
                    // filled.
                    availableCount++;
                    if (availableCount == count)
                    {
                        // Generalization applies only when enrolling with the setting on;
                        // otherwise the single last template is used directly.
                        if (enrollMode && settings.FPUseGeneralization)
                        {
                            NfeExtractionStatus status;
                            int index;
                            try
                            {
                                // Generalize merges the slot templates into one. Through index it
                                // reports which capture the views and image/resultImage should
                                // switch to.
                                template = DataPersonal.NFExtractor.Generalize(templates, out status, out index);
                            }
                            catch (Exception ex)
                            {
                                string error = String.Format("Error de Generalización: {0}", ex.Message);
                                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", error, 0, 0);
                                formaInvocacion.Enabled = true;
                                return;
                            }

                            if (status != NfeExtractionStatus.TemplateCreated)
                            {
                                string error = "Generalización fallida: " + status;
                                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", error, 0, 0);
                                formaInvocacion.Enabled = true;
                                return;
                            }

                            nfView1.Image = bitmaps[index];
                            nfView2.Image = bitmaps[index];
                            nfView2.ResultImage = resultBitmaps[index];

                            // nfView2 still holds the last slot's template from above; it is
                            // disposed and replaced by the generalized one.
                            nfView2.Template.Dispose();
                            nfView2.Template = template;

                            this.image = images[index];
                            resultImage = resultImages[index];

                        }
                        // Each action reads the template through the Template property. A mode
                        // outside the three values does nothing.
                        switch (mode)
                        {
                            case ProgramMode.Enrolar:
                                doEnroll(image);
                                break;
                            case ProgramMode.Identificar:
                                doIdentify();
                                break;
                            case ProgramMode.Verificar:
                                doVerify();
                                break;
                        }
                    }

                    // picResultado gets the displayed raw bitmap even before all slots are filled;
                    // ObtenerTemplateHuella later re-extracts from it.
                    picResultado.Image = nfView1.Image;
                    formaInvocacion.Enabled = true;
                }
            }
            else
            {
                // Shown as a modal box instead of a status string, so txtResultado keeps its
                // previous text.
                MessageBox.Show("No puede ser guardada la huella, ya que es de baja calidad. Intente de nuevo, gracias!");
            }
        }

        /// <summary>
        /// Enrola la huella, buscando antes duplicados si está configurado
        /// </summary>
        /// <param name="image"></param>
        private void doEnroll(NImage image)
        {
            // With SearchForDuplicates on, the template is first matched with matchAll and
            // showAllResults false, so Identify stops at the first record scoring above zero.
            Settings settings = Settings.Default;
            if (settings.SearchForDuplicates)
            {
                List<MatchingResult> results;
                TimeSpan matchTime;
                TimeSpan seTime;
                int matchedCount;
                int countThreshold;
                bool canceled;
                MatchingResult? match;
                try
                {
                    match = this.Identify(this.Template.Save(),
                        false, false, out matchedCount, out countThreshold, out results, out matchTime, out seTime, out canceled);
                }
                catch (Exception ex)
                {
                    txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", ex.Message, 0, 0);
                    return;
                }
                // A cancelled duplicate search discards every capture through Clear and does not
                // enroll.
                if (canceled)
                {
                    this.Clear();
                    return;
                }
                if (match != null)
                {
                    // A duplicate is reported with the matched record's sCurp, icveMano and
                    // icveDedo in the id, hand and finger fields of the status string.
                    txtResultado.Text = GetStatusString(Utils.ErrorHuella.Enrolamiento_Con_Duplicado_Encontrado, 0, match.Value.Record.sCurp, "", match.Value.Record.icveMano, match.Value.Record.icveDedo);
                    return;
                }
            }
            // Enrollment also requires a non-blank id in txtId; only whitespace counts as blank.
            if (txtId.Text.Trim() == "")
            {
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Enrolamiento_Sin_Id, 0, "");
            }
            else
            {
                Id = txtId.Text.Trim();
                // Success is reported with the Identificado code, score 0 and the trimmed id.
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Identificado, 0, Id);
            }
        }

        /// <summary>
        /// Verificación de huella; no realiza ninguna acción
        /// </summary>
        private void doVerify()
        {
        }

        /// <summary>
        /// Identifica la huella contra la base de datos
        /// </summary>
        private void doIdentify()
        {
            // The search scope comes from Settings.MatchAllDatabase and
            // Settings.ShowAllMatchingResults.
            Settings settings = Settings.Default;

            List<MatchingResult> results;
            TimeSpan matchTime;
            TimeSpan seTime;
            int matchedCount;
            int countThreshold;
            bool canceled = false;
            MatchingResult? match;
            try
            {
                match = Identify(Template.Save(),
                    settings.MatchAllDatabase, settings.ShowAllMatchingResults, out matchedCount, out countThreshold, out results, out matchTime, out seTime, out canceled);
                if (canceled)
                {
                    txtResultado.Text = GetStatusString(Utils.ErrorHuella.Identificacion_Cancelada, 0, "");

                    return;
                }
            }
            catch (Exception ex)
            {
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", ex.Message,0,0);
                return;
            }
            // matchedCount 0 means no record was compared: the database has no record with
            // template data, or the threshold was zero.
            if (matchedCount == 0)
            {
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.No_Identificado, 0, "");
            }
            else if (match == null)
            {
                // Records were compared but none scored above zero.
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.No_Identificado, 0, "");
            }
            else
            {
                // The best match's score and RecordId go into the status string.
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Identificado, match.Value.Score, match.Value.RecordId);
            }
        }

        /// <summary>
        /// Inicializar
        /// </summary>
        public HuellaPersonal(ref Form formaInvocacion, ref PictureBox picResultado, ref TextBox txtResultado, ref TextBox txtId)
        {
            // InitializeComponent runs first so the dialogs and views exist. The caller's controls
            // must be stored before any handler runs, since Clear and the status paths write to
            // txtResultado.
            InitializeComponent();
            this.formaInvocacion = formaInvocacion;
            this.picResultado = picResultado;
            this.txtResultado = txtResultado;
            this.txtId = txtId;

        }

        /// <summary>
        /// Indica si está activo el modo de enrolamiento
        /// </summary>
        public bool EnrollMode
        {
            get
            {
                return enrollMode;
            }
            set
            {
                // Any assignment, even of the current value, runs Clear and discards partially
                // collected captures.
                enrollMode = value;
                OnEnrollModeChanged();
            }
        }

        /// <summary>
        /// Obtiene el template extraido
        /// </summary>
        public NFRecord Template
        {
            get
            {
                // Null after Clear until the next extraction succeeds; doEnroll and doIdentify
                // call Save on it.
                return template;
            }
        }



        /// <summary>
        /// Metodo utilizado para activar el escaneo
        /// </summary>
        private void ActivarScanner()
        {
            try
            {
                Settings settings = Settings.Default;
                // The selected module list is read from settings on each activation.
                selectedScannerModules = settings.SelectedFPScanners;

                // Scanners from a manager created earlier are detached and stopped before the
                // manager reference is replaced.
                if (Constants.ScannerMan != null)
                {
                    foreach (FPScanner scanner in Constants.ScannerMan.Scanners)
                        RemoveScanner(scanner);
                }

                Constants.ScannerMan = new FPScannerMan("", formaInvocacion);

                Constants.ScannerMan.Dispose();

                // The working manager is built with the selected modules and stored in the shared
                // Constants.ScannerMan, which deactivate also reads.
                Constants.ScannerMan = new FPScannerMan(selectedScannerModules, formaInvocacion);
                // Add and remove events are wired before the loop below. Scanners already present
                // when the manager is created are started through OnNewScanner directly.
                Constants.ScannerMan.ScannerAdded += new FPScannerManScannerEventHandler(scannerMan_ScannerAdded);
                Constants.ScannerMan.ScannerRemoved += new FPScannerManScannerEventHandler(scannerMan_ScannerRemoved);

                foreach (FPScanner scanner in Constants.ScannerMan.Scanners)
                    OnNewScanner(scanner);
            }
            catch (Exception ex)
            {
                // Any activation failure clears the flag, shows the error and runs dispose, which
                // stops scanners and releases licenses if they were active.
                string msg = ex.Message;
                lectorConectado = false;
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", msg, 0,0);
                dispose();
            }
        }

        /// <summary>
        /// Activa el programa para enrolar
        /// </summary>
        /// <param name="sender"> una instancia del objeto que invoco al evento  </param>
        /// <param name="e"> información de la invocación</param>
        private void menuModeEnroll_Click(object sender, EventArgs e)
        {
            // The chosen mode is saved to settings before setMode applies it; activate calls these
            // handlers with null arguments.
            Settings.Default.ProgramMode = (uint)ProgramMode.Enrolar;
            setMode(ProgramMode.Enrolar);
        }

        /// <summary>
        /// Activa el programa para verificar
        /// </summary>
        /// <param name="sender"> una instancia del objeto que invoco al evento  </param>
        /// <param name="e"> información de la invocación</param>
        private void menuModeVerify_Click(object sender, EventArgs e)
        {
            Settings.Default.ProgramMode = (uint)ProgramMode.Verificar;
            setMode(ProgramMode.Verificar);
        }

        /// <summary>
        /// Activa el programa para identificar
        /// </summary>
        /// <param name="sender"> una instancia del objeto que invoco al evento  </param>
        /// <param name="e"> información de la invocación</param>
        private void menuModeIdentify_Click(object sender, EventArgs e)
        {
            Settings.Default.ProgramMode = (uint)ProgramMode.Identificar;
            setMode(ProgramMode.Identificar);
        }

        /// <summary>
        /// Activa el programa de enrolamiento
        /// </summary>
        /// <param name="modo"> modo Actualmente simepre esta "en espera"</param>
        public void activate(ProgramMode modo)
        {
            // A wait form covers the whole license and SDK setup and is closed whether or not
            // licenses were obtained.
            frmWait espera = new frmWait();
            espera.setEstado(frmWait.TipoEstado.Cargando);

            espera.Show();
            espera.Refresh();

            setStatus("Inicializando...");
            // setMode runs before licensing, and its EnrollMode assignment already resets the
            // capture slots.
            setMode(modo);

            cargarLicencias();

            Settings settings = Settings.Default;

            // Extractor, matcher, database, dialog filters and scanners are created only when
            // every license was obtained.
            if (licenciasActivas)
            {
                DataPersonal.NFExtractor = new NFExtractor();
                DataPersonal.UpdateNfe();
                DataPersonal.UpdateNfeSettings();

                DataPersonal.NMatcher = new NMatcher();
                DataPersonal.UpdateNM();
                DataPersonal.UpdateNMSettings();

                availableScannerModules = FPScannerMan.GetAvailableModules().Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries);

                // Persists settings, including any changes the DataPersonal update calls made.
                settings.Save();

                DataPersonal.Database = new Database();

                openFileDialog.Filter = NImages.GetOpenFileFilterString(true, true);
                saveFileDialog.Filter = NImages.GetSaveFileFilterString();

                // Scanners start last, so images cannot arrive before the extractor and database
                // exist.
                ActivarScanner();
            }

            espera.Close();
            if (licenciasActivas)
            {
                // mode was already set from modo at setMode, so the saved setting is used only
                // when modo is not one of the three values, such as (ProgramMode)0.
                if (mode != ProgramMode.Enrolar && mode != ProgramMode.Identificar && mode != ProgramMode.Verificar)
                {
                    mode = (ProgramMode)settings.ProgramMode;
                }
                // The mode is applied again through the menu handler, which saves it to settings
                // and clears the captures once more.
                switch (mode)
                {
                    case ProgramMode.Enrolar:
                        menuModeEnroll_Click(null, null);
                        break;
                    case ProgramMode.Identificar:
                        menuModeIdentify_Click(null, null);
                        break;
                    case ProgramMode.Verificar:
                        menuModeVerify_Click(null, null);
                        break;
                }
            }
        }

        /// <summary>
        /// Desactiva el programa de enrolamiendo
        /// </summary>
        private void deactivate()
        {
            // Extractor and matcher are disposed in the same block, so they are released only when
            // a scanner manager exists.
            if (Constants.ScannerMan != null)
            {
                foreach (FPScanner scanner in Constants.ScannerMan.Scanners)
                    RemoveScanner(scanner);
                DataPersonal.NFExtractor.Dispose();
                DataPersonal.NMatcher.Dispose();
            }
        }

        /// <summary>
        /// Cambia el estatus
        /// </summary>
        /// <param name="status"> Nuevo estatus</param>
        private void setStatus(string status)
        {
        }

        /// <summary>
        /// Cambia el modo de busqueda (enrolar,identificar o verificar)
        /// </summary>
        /// <param name="mode"> modo de busqueda</param>
        private void setMode(ProgramMode mode)
        {
            // setStatus has no body, so this call has no visible effect.
            setStatus(mode.ToString());
            switch (mode)
            {
                case ProgramMode.Enrolar:
                    // Only Enrolar turns enroll mode on; each branch goes through the EnrollMode
                    // setter and so runs Clear.
                    EnrollMode = true;
                    break;
                case ProgramMode.Identificar:
                    EnrollMode = false;
                    break;
                case ProgramMode.Verificar:
                    EnrollMode = false;
                    break;
            }
            // The field is updated after the reset. OnImage reads it when dispatching and Identify
            // uses it as the progress title.
            this.mode = mode;
        }

        /// <summary>
        /// Metodo que realiza la identificacion de huella digital
        /// </summary>
        /// <param name="template">huella.</param>
        /// <param name="matchAll">Si es para identificar todos los elementos o ninguno.</param>
        /// <param name="showAllResults">Verdadero si es todos los resultados / zero mostrar.</param>
        /// <param name="matchedCount">Número coincidente.</param>
        /// <param name="countThreshold">Límite mínimo.</param>
        /// <param name="results">The results.</param>
        /// <param name="matchTime">Tiempo de coincidencia.</param>
        /// <param name="seTime">Se tiempo.</param>
        private MatchingResult? Identify(byte[] template, bool matchAll, bool showAllResults, out int matchedCount, out int countThreshold,
            out List<MatchingResult> results, out TimeSpan matchTime, out TimeSpan seTime, out bool canceled)
        {
            Settings settings = Settings.Default;
            // The database is recreated on each call, so records are reloaded before they are
            // counted and enumerated.
            RefreshDB();
            ProgressForm progressForm = new ProgressForm();
            progressForm.setTitle(mode.ToString());
            progressForm.setProgress(0);
            progressForm.Show();
            progressForm.Refresh();
            canceled = false;

            // With FPUseG on, only a percentage of the records is compared, in the order of an
            // enumerator the database builds from the probe template.
            bool useGeneralization = settings.FPUseG;

            int count = DataPersonal.Database.Records.Count;
            // Ceiling of the percentage: 250 records at FPGPercent 10 give (2500 + 99) / 100 = 25
            // comparisons; without generalization the threshold is all 250.
            countThreshold = useGeneralization ? (count * settings.FPGPercent + 99) / 100 : count;
            IEnumerable<Dto.Personal.PersonalHuellaDigitalExtendedDto> RecordsEnumerator = useGeneralization ? DataPersonal.Database.Records.GetEnumerator(template) : DataPersonal.Database.Records;
            results = new List<MatchingResult>();
            int score = 0;
            MatchingResult? bestMatch = null;
            matchedCount = 0;
            Stopwatch matchStopwatch = new Stopwatch();
            
                // seStopwatch times only session start and end; matching time is kept separately
                // in matchStopwatch.
                Stopwatch seStopwatch = Stopwatch.StartNew();

            try
            {
                // A failure to start the session closes the progress form and is rethrown as
                // ApplicationException with the cause's message.
                DataPersonal.NMatcher.IdentifyStart(template);
            }
            catch (Exception ex)
            {
                progressForm.Close();
                progressForm.Dispose();
                throw new ApplicationException(String.Format("Error iniciando identificación: {0}", ex.Message));
            }
            seStopwatch.Stop();

            foreach (Dto.Personal.PersonalHuellaDigitalExtendedDto record in RecordsEnumerator)
            {
                // Records with no template bytes are skipped and not counted in matchedCount.
                if (record.bHuella != null && record.bHuella.Length > 0)
                {
                    // Progress is compared records over all records, in percent; DoEvents lets the
                    // Stop button be pressed during the loop.
                    progressForm.setProgress(100 * matchedCount / count);
                    progressForm.Refresh();
                    Application.DoEvents();
                    // On Stop the session is ended, partial results are dropped, both times are
                    // zero and null is returned with canceled set.
                    if (progressForm.getStopPressed())
                    {
                        progressForm.Close();
                        progressForm.Dispose();
                        canceled = true;
                        results.Clear();
                        matchTime = TimeSpan.Zero;
                        seTime = matchTime;
                        try
                        {
                            DataPersonal.NMatcher.IdentifyEnd();
                        }
                        catch (Exception ex)
                        {
                            throw new ApplicationException(String.Format("Error finalizando identificación: {0}", ex.Message));
                        }
                        return null;
                    }
                    // The threshold is checked before each comparison, so exactly countThreshold
                    // records at most are matched.
                    if (matchedCount >= countThreshold)
                        break;
                    matchStopwatch.Start();
                    try
                    {
                        if (record.bHuella != null)
                        {
                            score = DataPersonal.NMatcher.IdentifyNext(record.bHuella);
                        }
                        else
                        { score = 0; }
                    }
                    catch (Exception ex)
                    {
                        progressForm.Close();
                        progressForm.Dispose();
                        throw new ApplicationException(String.Format("Error identificando: {0}", ex.Message));
                    }
                    matchStopwatch.Stop();
                    // matchedCount counts every comparison, including those scoring zero.
                    matchedCount++;
                    MatchingResult? result = null;
                    // Zero scores are kept in results only when showAllResults is set; a positive
                    // score is always added.
                    if (score > 0 || showAllResults)
                    {
                        result = new MatchingResult(record, score);
                        results.Add(result.Value);
                    }
                    if (score > 0)
                    {
                        // The best match changes only on a strictly higher score. Without matchAll
                        // the loop ends at the first positive score, so the first matching record
                        // is returned instead of the best one.
                        if (bestMatch == null || bestMatch.Value.Score < score)
                        {
                            bestMatch = result;
                            if (!matchAll) break;
                        }
                    }
                }
            }

            progressForm.Close();
            progressForm.Dispose();

            // The session-end time is added to the start time already measured.
            seStopwatch.Start();
            try
            {
                DataPersonal.NMatcher.IdentifyEnd();
            }
            catch (Exception ex)
            {
                throw new ApplicationException(String.Format("Error finalizando identificación: {0}", ex.Message));
            }

            seStopwatch.Stop();

            // Both times are reported on the normal path; the cancel path set them to zero.
            matchTime = matchStopwatch.Elapsed;
            seTime = seStopwatch.Elapsed;

            return bestMatch;
        }

        /// <summary>
        /// Carga licencias
        /// </summary>
        private void cargarLicencias()
        {
            try
            {
                // The main licenses are obtained first; if they fail, licenciasActivas is false
                // and a message is written.
                Utils.ObtainLicenses(licensesMain);
                try
                {
                    // A failure here is swallowed, leaving licenciasActivas unchanged, so
                    // activation needs both license lists.
                    Utils.ObtainLicenses(licensesBss);
                    licenciasActivas = true;
                }
                catch
                { }
            }
            catch (Exception)
            {
                licenciasActivas = false;
                txtResultado.Text = "No se pudieron cargar las licencias de los lectores biométricos.";
            }
        }

        /// <summary>
        /// Detiene las licencias
        /// </summary>
        private void cerrarLicencias()
        {
            try
            {
            // Both lists are released in order; an error in the first skips the second and shows a
            // message box.
            Utils.ReleaseLicenses(licensesMain);
            Utils.ReleaseLicenses(licensesBss);
            }
            catch (Exception e)
            {
                MessageBox.Show("Error. Details: " + e.Message,
                                           "Fingers Sample", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Reconoce la imagen de la huella
        /// </summary>
        public void RecognizeBitmap(Bitmap bitmap)
        {
            try
            {
                // Bitmaps go through the same OnImage pipeline as scans, with fromFile true.
                NGrayscaleImage image = openBitmap(bitmap);
                OnImage(image, String.Format("Imagen cargada del bitmap "), true);
            }
            catch (Exception ex)
            {
                string error = string.Format("Error cargando bitmap", ex.Message);
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", error, 0, 0);
            }
        }

        /// <summary>
        /// Carga un bitmap en imagen
        /// </summary>
        /// <param name="bitmap"> bitmap a convertir</param>
        private NGrayscaleImage openBitmap(Bitmap bitmap)
        {
            NImage image = null;
            try
            {
                // A conversion failure is reported as a status string and null is returned.
                image = NImage.FromBitmap(bitmap);

            }
            catch (Exception ex)
            {
                string error = string.Format("Error cargando bitmap", ex.Message);
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", error, 0, 0);
                return null;
            }

            float resolutionHorz = image.HorzResolution;
            float resolutionVert = image.VertResolution;
            // The image is converted to grayscale, keeping its original horizontal and vertical
            // resolution.
            return (NGrayscaleImage)NImage.FromImage(NPixelFormat.Grayscale, 0, resolutionHorz, resolutionVert, image);

        }

        /// <summary>
        /// Cierra el programa de enrolamiento y descarga las librerias y dispositivos utilizados
        /// </summary>
        public void dispose()
        {
            frmWait espera = new frmWait();

            espera.setEstado(frmWait.TipoEstado.Descargando);
            espera.Show();
            espera.Refresh();
            // Scanners, SDK objects and licenses are released only if activation obtained the
            // licenses; otherwise only the wait form is shown.
            if (licenciasActivas)
            {
                deactivate();
                cerrarLicencias();
            }
            espera.Close();
        }

        /// <summary>
        /// Obtiene el mensaje del estatus actual de la identificación de huella digital
        /// </summary>
        /// <param name="errorCode">Codigo del error</param>
        /// <param name="score">Puntaje de la huella</param>
        /// <param name="id">Identificador del Personal</param>

        /// <returns>Mensaje del estatus que muestra el posible error</returns>
        private string GetStatusString(Utils.ErrorHuella errorCode, int score, string id)
        {
            // Shortcut overload: empty default description and zero hand and finger values.
            return GetStatusString(errorCode, score, id, "",0,0);
        }
        private string GetStatusString(Utils.ErrorHuella errorCode, int score, string id, string defaultDescription, int iMano, int iDedo)
        {
            // Builds "code@description@score@id@hand@finger". For No_Identificado with score 0 and
            // empty id, that is its numeric code, then "@", its description, and "@0@@0@0".
            return ((int)errorCode) + "@" + Utils.GetErrorDescription(errorCode, defaultDescription) + "@" + score + "@" + id + "@" + iMano.ToString() + "@" + iDedo.ToString();
        }

        /// <summary>
        /// Indica si el lector biometrico esta disponible
        /// </summary>
        /// <returns>Verdadero si el lector biometrico está conectado y disponible</returns>
        public bool DispositivoConectado()
        {
            // Reflects the last start, stop or removal event, not a live check of the device.
            return lectorConectado;
        }

        /// <summary>
        /// Metodo que elimina el escaner/scanner
        /// </summary>
        /// <param name="scanner"></param>
        private void RemoveScanner(FPScanner scanner)
        {
            // Detaches the handlers attached in OnNewScanner before stopping capture, so no
            // further images reach OnImage from this scanner.
            scanner.IsCapturingChanged -= new EventHandler(scanner_IsCapturingChanged);
            scanner.FingerPlaced -= new EventHandler(scanner_FingerPlaced);
            scanner.FingerRemoved -= new EventHandler(scanner_FingerRemoved);
            scanner.ImageScanned -= new FPScannerImageScannedEventHandler(scanner_ImageScanned);
            try
            {
                // The flag is cleared only when stopping succeeds; a failure is reported as a
                // status string instead.
                scanner.StopCapturing();
                lectorConectado = false;
            }
            catch (Exception ex)
            {
                string error = String.Format("Error Deteniendo el Lector Biométrico {0}: {1}", scanner.Id, ex.Message);
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", error, 0, 0);
            }
        }

        /// <summary>
        /// Indica si una huella es valida
        /// </summary>
        /// <param name="huella">Huella a probar si es valida</param>
        /// <returns></returns>
        private bool HuellaValida(NGrayscaleImage huella)
        {
            bool Retorno;
            try
            {
                NfeExtractionStatus Estado;
                Bitmap bitmap;
                NGrayscaleImage Imagen;
                NFRecord Patron;
                // The image goes through a bitmap and openBitmap, so extraction runs on a separate
                // grayscale copy and not on the caller's image.
                bitmap = huella.ToBitmap();

                Imagen = openBitmap(bitmap);
                Patron = DataPersonal.NFExtractor.Extract(Imagen, NFPosition.Unknown, NFImpressionType.LiveScanPlain, out Estado);
                // The extraction status is ignored; only a non-null template counts as valid, and
                // any exception counts as invalid.
                if (Patron != null)
                {
                    Retorno = true;
                }
                else
                {
                    Retorno = false;
                }
            }
            catch (Exception)
            {
                Retorno = false;
            }
            return Retorno;

        }

        /// <summary>
        /// Reconoce el SourceTemplate
        /// </summary>
        /// <returns> Retorna el template de la huella </returns>
        public byte[] ObtenerTemplateHuella()
        {
            try
            {
                NfeExtractionStatus Estado;
                // The source is the raw bitmap OnImage put in picResultado; it is written to BMP
                // in memory and read back before extraction.
                if (picResultado.Image != null)
                {
                    MemoryStream Escritura = new MemoryStream();
                    picResultado.Image.Save(Escritura, System.Drawing.Imaging.ImageFormat.Bmp);
                    Escritura.Position = 0;

                    Bitmap Lectura = (Bitmap)Image.FromStream(Escritura);
                    NGrayscaleImage Imagen = openBitmap(Lectura);
                    NFRecord Patron = DataPersonal.NFExtractor.Extract(Imagen, NFPosition.Unknown, NFImpressionType.LiveScanPlain, out Estado);

                    if (Patron != null)
                    {
                        // Returns the serialized template; null is returned when there is no image
                        // or extraction yields no template.
                        return Patron.Save();
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are both shown to the user and rethrown as ApplicationException.
                MessageBox.Show(string.Format("Error obteniendo template: {0}", ex.Message));
                throw new ApplicationException(string.Format("Error obteniendo template: {0}", ex.Message));
            }
            return null;
        }

        /// <summary>
        /// Recarga la base de datos de huellas
        /// </summary>
        private void RefreshDB()
        {
            // Replaces the shared database object that Identify enumerates; activate also sets it.
            DataPersonal.Database = new Database();
        }
    }
}
