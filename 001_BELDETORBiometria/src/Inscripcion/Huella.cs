/*
 * Captures fingerprints, extracts templates and runs 1:N matching on behalf of a host form whose
 * picture box and text boxes are passed in. activate loads licenses, creates the shared extractor,
 * matcher and database in Data, then starts scanner capture through ActivarScanner. Each scanned
 * image, or a bitmap given to RecognizeBitmap, goes to OnImage, which checks quality, extracts a
 * template, may generalize several samples, and then enrolls or identifies according to mode.
 * Outcomes go to the caller's text box as '@'-separated strings built by GetStatusString. The
 * sample arrays and the count/availableCount pair are shared state reset by Clear, the scanner
 * manager lives in a static on Constants, and dispose stops the scanners and releases the
 * licenses.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using Neurotec;
using Neurotec.Biometrics;
using Neurotec.Biometrics.Gui;
using Neurotec.Licensing;
using Neurotec.Images;
using Neurotec.DeviceManager;
using BELDETOR.Biometria.Properties;
using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Framework.Util;

namespace BELDETOR.Biometria.Inscripcion
{
    /// <summary>
    /// Not a control itself: it drives the NFView controls it creates and the host form's controls
    /// it was handed, and it keeps the capture state for one enrollment or identification round.
    /// </summary>
    public class Huella
    {
        #region Nested classes

        /// <summary>
        /// The numeric values are stored in settings.ProgramMode as uint and cast back in activate,
        /// so they must stay stable.
        /// </summary>
        public enum ProgramMode
        {
            Enrolar = 1,
            Verificar = 2,
            Identificar = 3
        }

        #endregion

    

        #region Private constants

        /// <summary>
        /// Minimum and maximum colors passed to NImages.GetGrayscaleColorWrapper when a sample's
        /// result image becomes the bitmap shown in nfView2.
        /// </summary>
        private static readonly NRgb resultImageMinColor = new NRgb(0, 230, 0);
        private static readonly NRgb resultImageMaxColor = new NRgb(255, 255, 255);

        #endregion

        #region Private fields

        private const string appName = "SDK";

        /// <summary>
        /// Obtained by cargarLicencias through Utils.ObtainLicenses and released by
        /// cerrarLicencias; if obtaining them throws, licenciasActivas stays false and activate
        /// skips all engine and scanner setup.
        /// </summary>
        private IList<string> licensesMain = new List<string>(new string[] { "FingersExtractor", "FingersMatcher" });
        /// <summary>
        /// Requested separately, after the main licenses; licenciasActivas becomes true only if
        /// this request also succeeds, and a failure here writes no message.
        /// </summary>
        private IList<string> licensesBss = new List<string>(new string[] { "FingersBSS" });

        /// <summary>
        /// One flag for all scanners: set when a scanner starts capturing, cleared when any scanner
        /// is removed or stopped, and returned by DispositivoConectado.
        /// </summary>
        private bool lectorConectado = false;
        /// <summary>
        /// Holds the trimmed text of txtId after a successful enrollment in doEnroll.
        /// </summary>
        private string Id = "";
        private bool licenciasActivas = false;

        /// <summary>
        /// nfView1 shows only the raw capture, while nfView2 also shows the result image and the
        /// template; neither is added to a form in this class.
        /// </summary>
        public NFView nfView1;
        public NFView nfView2;

        /// <summary>
        /// Together with the FPUseGeneralization setting, decides in Clear how many samples one
        /// round needs.
        /// </summary>
        private bool enrollMode = true;

        /// <summary>
        /// The displayed sample; after generalization both fields point to the sample whose index
        /// Generalize returned.
        /// </summary>
        private NGrayscaleImage image;
        private NGrayscaleImage resultImage;
        /// <summary>
        /// The last extracted or generalized template; the Template property exposes it and
        /// Identify receives its serialized bytes.
        /// </summary>
        private NFRecord template;
        private string[] availableScannerModules;
        private ProgramMode mode;

        /// <summary>
        /// Per-sample slots, sized to count by Clear and filled at availableCount; each slot owns
        /// its object, which is disposed when overwritten or when Clear runs.
        /// </summary>
        private NGrayscaleImage[] images = new NGrayscaleImage[0];
        private NGrayscaleImage[] resultImages = new NGrayscaleImage[0];

        private Bitmap[] bitmaps = new Bitmap[0];
        private Bitmap[] resultBitmaps = new Bitmap[0];

        /// <summary>
        /// Clones of each sample's template, kept so Generalize can combine them once all count
        /// slots are filled.
        /// </summary>
        private NFRecord[] templates = new NFRecord[0];

        /// <summary>
        /// Samples required per round: 1 normally, or FPGeneralizationTemplates when enrolling with
        /// generalization.
        /// </summary>
        private int count = 0;
        /// <summary>
        /// Slots filled so far, from 0 to count; reaching count completes the round and the next
        /// image starts a new one.
        /// </summary>
        private int availableCount = 0;

        /// <summary>
        /// Their filters are set in activate from NImages filter strings.
        /// </summary>
        private OpenFileDialog openFileDialog;
        private SaveFileDialog saveFileDialog;

        /// <summary>
        /// Module list read from settings.SelectedFPScanners and passed to the FPScannerMan
        /// constructor.
        /// </summary>
        private string selectedScannerModules = string.Empty;

        // Variables agregadas para BELDETOR
        Form formaInvocacion;
        /// <summary>
        /// The picture box that ends up holding the displayed capture, from which
        /// ObtenerTemplateHuella extracts a template again.
        /// </summary>
        PictureBox picResultado;
        /// <summary>
        /// Receives every status string and error text written by this class.
        /// </summary>
        TextBox txtResultado;
        /// <summary>
        /// Read by doEnroll; an empty or blank value blocks enrollment.
        /// </summary>
        private TextBox txtId;
        #endregion

        #region Private methods

        /// <summary>
        /// Empty entry point; the class is used only through its public methods.
        /// </summary>
        [STAThread]
        static void Main()
        {
        }

        #region Form Designer generated code

        /// <summary>
        /// Builds the dialogs and the two NFView controls; nfView2's ShowMinutiae and ShownImage
        /// are bound to Settings.Default with OnPropertyChanged, so changes there are written back
        /// to the settings as they happen.
        /// </summary>
        private void InitializeComponent()
        {
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.saveFileDialog = new System.Windows.Forms.SaveFileDialog();
            this.nfView1 = new Neurotec.Biometrics.Gui.NFView();
            this.nfView2 = new Neurotec.Biometrics.Gui.NFView();

            this.openFileDialog.RestoreDirectory = true;
            this.saveFileDialog.RestoreDirectory = true;

            //
            // nfView1
            //
            this.nfView1.AutoScroll = true;
            this.nfView1.BackColor = System.Drawing.SystemColors.Control;
            this.nfView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.nfView1.Location = new System.Drawing.Point(67, 142);
            this.nfView1.MinutiaColor = System.Drawing.Color.Red;
            this.nfView1.Name = "nfView1";
            this.nfView1.NeighborMinutiaColor = System.Drawing.Color.Orange;
            this.nfView1.SelectedMinutiaColor = System.Drawing.Color.Magenta;
            this.nfView1.SelectedSingularPointColor = System.Drawing.Color.Magenta;
            this.nfView1.SingularPointColor = System.Drawing.Color.Red;
            this.nfView1.Size = new System.Drawing.Size(79, 69);
            this.nfView1.TabIndex = 0;
            this.nfView1.TreeColor = System.Drawing.Color.Crimson;
            this.nfView1.TreeMinutiaNumberDiplayFormat = Neurotec.Biometrics.Gui.MinutiaNumberDiplayFormat.None;
            this.nfView1.TreeMinutiaNumberFont = new System.Drawing.Font("Arial", 10F);
            this.nfView1.TreeWidth = 2D;
            //
            // nfView2
            //
            this.nfView2.BackColor = System.Drawing.SystemColors.Control;
            this.nfView2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.nfView2.DataBindings.Add(new System.Windows.Forms.Binding("ShowMinutiae", global::BELDETOR.Biometria.Properties.Settings.Default, "FPShowMinutiae", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.nfView2.DataBindings.Add(new System.Windows.Forms.Binding("ShownImage", global::BELDETOR.Biometria.Properties.Settings.Default, "FPShownImage", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.nfView2.Location = new System.Drawing.Point(188, 142);
            this.nfView2.MinutiaColor = System.Drawing.Color.Red;
            this.nfView2.Name = "nfView2";
            this.nfView2.NeighborMinutiaColor = System.Drawing.Color.Orange;
            this.nfView2.SelectedMinutiaColor = System.Drawing.Color.Magenta;
            this.nfView2.SelectedSingularPointColor = System.Drawing.Color.Magenta;
            this.nfView2.ShowMinutiae = global::BELDETOR.Biometria.Properties.Settings.Default.FPShowMinutiae;
            this.nfView2.SingularPointColor = System.Drawing.Color.Red;
            this.nfView2.Size = new System.Drawing.Size(84, 78);
            this.nfView2.TabIndex = 1;
            this.nfView2.TreeColor = System.Drawing.Color.Crimson;
            this.nfView2.TreeMinutiaNumberDiplayFormat = Neurotec.Biometrics.Gui.MinutiaNumberDiplayFormat.None;
            this.nfView2.TreeMinutiaNumberFont = new System.Drawing.Font("Arial", 10F);
            this.nfView2.TreeWidth = 2D;
        }

        #endregion

        #endregion

        #region Public constructors

        /// <summary>
        /// Only builds the views and keeps the caller's control references, copied at this moment,
        /// so later reassignment of the caller's variables is not seen; nothing is active until
        /// activate runs, and the zero-length sample arrays make the first OnImage call run Clear.
        /// </summary>
        public Huella(ref Form formaInvocacion, ref PictureBox picResultado
            , ref TextBox txtResultado, ref TextBox txtId, Constants.BiometricSubjectType tipoPersona)
        {
            InitializeComponent();

            this.formaInvocacion = formaInvocacion;

            this.picResultado = picResultado;
            this.txtResultado = txtResultado;
            this.txtId = txtId;
        }
        #endregion

        #region Events

        /// <summary>
        /// Raised by the scanner manager on plug-in; the new scanner gets the same handlers and
        /// capture start as scanners found at startup.
        /// </summary>
        private void scannerMan_ScannerAdded(object sender, FPScannerManScannerEventArgs e)
        {
            Properties.Settings settings = Properties.Settings.Default;

                OnNewScanner(e.Scanner);
        }

        /// <summary>
        /// Clears the shared flag whichever scanner was removed, even if others are still
        /// capturing.
        /// </summary>
        private void scannerMan_ScannerRemoved(object sender, FPScannerManScannerEventArgs e)
        {
            lectorConectado = false;
        }

        #endregion

        #region Private methods, "usings", etc.

        /// <summary>
        /// Handlers are attached before StartCapturing so no image event is missed; RemoveScanner
        /// must detach the same four. The flag becomes true only if StartCapturing returns without
        /// throwing.
        /// </summary>
        private void OnNewScanner(FPScanner scanner)
        {
            lectorConectado = false;

            scanner.IsCapturingChanged += new EventHandler(scanner_IsCapturingChanged);
            scanner.FingerPlaced += new EventHandler(scanner_FingerPlaced);
            scanner.FingerRemoved += new EventHandler(scanner_FingerRemoved);
            scanner.ImageScanned += new FPScannerImageScannedEventHandler(scanner_ImageScanned);
            try
            {
                scanner.StartCapturing();
                lectorConectado = true;
            }
            catch (Exception e)
            {
                string defaultDescription = string.Format("Error iniciando captura en el Lector Biométrico {0}: {1}", scanner.Id, e.Message);
                txtResultado.Text = GetStatusString(
                    Utils.ErrorHuella.Error_Dispositivo, 0, "", defaultDescription, 0, 0);
            }
        }

        /// <summary>
        /// The capturing-state, finger-placed and finger-removed handlers only cast the sender and
        /// take no action.
        /// </summary>
        private void scanner_IsCapturingChanged(object sender, EventArgs e)
        {
            FPScanner scanner = (FPScanner)sender;

            if (scanner.IsCapturing)
            {
            }
            else
            {
            }
        }

        private void scanner_FingerPlaced(object sender, EventArgs e)
        {
            FPScanner scanner = (FPScanner)sender;
        }

        private void scanner_FingerRemoved(object sender, EventArgs e)
        {
            FPScanner scanner = (FPScanner)sender;
        }

        /// <summary>
        /// OnImage gets a clone rather than ea.Image; it stores that clone in images and disposes
        /// it later. fromFile is false for live captures.
        /// </summary>
        private void scanner_ImageScanned(object sender, FPScannerImageScannedEventArgs ea)
        {
            FPScanner scanner = (FPScanner)sender;
            OnImage((NGrayscaleImage)ea.Image.Clone(), String.Format("Imagen capturada del Lector Biométrico {0}", scanner.Id), false);
        }

        /// <summary>
        /// Clears display state only; the sample arrays and availableCount are left alone, so a
        /// round in progress keeps its samples.
        /// </summary>
        private void ClearView()
        {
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

        private void Clear()
        {
            ClearView();
            Settings settings = Properties.Settings.Default;
            // Example: enrolling with FPUseGeneralization and FPGeneralizationTemplates = 3 gives
            // three slots; any other case gives one, so every accepted image completes a round.
            count = (enrollMode && settings.FPUseGeneralization) ? settings.FPGeneralizationTemplates : 1;
            // The previous round's images and bitmaps are disposed before the arrays are replaced
            // with fresh empty ones.
            foreach (NGrayscaleImage u in images)
            {
                if (u != null) u.Dispose();
            }
            foreach (NGrayscaleImage u in resultImages)
            {
                if (u != null) u.Dispose();
            }
            foreach (Bitmap u in bitmaps)
            {
                if (u != null) u.Dispose();
            }
            foreach (Bitmap u in resultBitmaps)
            {
                if (u != null) u.Dispose();
            }
            images = new NGrayscaleImage[count];
            resultImages = new NGrayscaleImage[count];
            bitmaps = new Bitmap[count];
            resultBitmaps = new Bitmap[count];
            templates = new NFRecord[count];
            availableCount = 0;
            template = null;
            txtResultado.Text = "";
        }

        /// <summary>
        /// Runs on every EnrollMode assignment, so changing the mode discards collected samples and
        /// resizes the slots.
        /// </summary>
        private void OnEnrollModeChanged()
        {
            Clear();
        }

        /// <summary>
        /// Trace with count = 3: the first two good images fill slots 0 and 1; the third fills slot
        /// 2, makes availableCount 3 and triggers generalization and the mode action; the fourth
        /// image sees availableCount == count and runs Clear, so it lands in slot 0 of a new round.
        /// </summary>
        private void OnImage(NGrayscaleImage image, string logText, bool fromFile)
        {
            if (availableCount == count) Clear();
            else ClearView();

            // Valida primero que la huella es masomenos legible
            if (HuellaValida(image))
            {
                // The host form stays disabled while the sample is processed and is re-enabled on
                // each exit below; the low-quality branch at the end never disables it.
                formaInvocacion.Enabled = false;

                if (images[availableCount] != null) images[availableCount].Dispose();
                // The slot takes ownership of the image, disposing whatever an earlier failed
                // attempt left at this index.
                images[availableCount] = image;

                this.image = image;
                if (bitmaps[availableCount] != null) bitmaps[availableCount].Dispose();
                bitmaps[availableCount] = image.ToBitmap();
                nfView1.Image = bitmaps[availableCount];
                nfView2.Image = bitmaps[availableCount];

                // Extraction runs on a clone, and that clone is later stored in resultImages and
                // rendered through the color wrapper as the result view.
                NGrayscaleImage nimage = (NGrayscaleImage)image.Clone();
                Stopwatch sw = Stopwatch.StartNew();
                try
                {
                    NfeExtractionStatus status;
                    template = Data.NFExtractor.Extract(nimage, NFPosition.Unknown, NFImpressionType.LiveScanPlain, out status);
                    // Any status other than TemplateCreated aborts this sample without advancing
                    // availableCount, so the next image reuses the same slot.
                    if (status != NfeExtractionStatus.TemplateCreated)
                    {
                        string defaultDescription = string.Format("Extracción fallida: {0}", status.ToString());
                        txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", defaultDescription, 0, 0);

                        formaInvocacion.Enabled = true;
                        return;
                    }
                }
                catch (Exception e)
                {
                    string defaultDescription = string.Format("Error de Extracción: {0}", e.Message);
                    txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", defaultDescription, 0, 0);

                    formaInvocacion.Enabled = true;
                    return;
                }
                sw.Stop();

                if (resultImages[availableCount] != null) resultImages[availableCount].Dispose();
                resultImages[availableCount] = nimage;

                resultImage = nimage;
                // The wrapper is disposed once its bitmap is made; the bitmap replaces any older
                // one in the slot.
                using (NImage wrapper = NImages.GetGrayscaleColorWrapper(nimage, resultImageMinColor, resultImageMaxColor))
                {
                    if (resultBitmaps[availableCount] != null) resultBitmaps[availableCount].Dispose();
                    resultBitmaps[availableCount] = wrapper.ToBitmap();
                }
                // A clone goes into templates for Generalize, while the template itself goes to
                // nfView2 and is disposed when a later sample replaces it there.
                templates[availableCount] = (NFRecord)template.Clone();
                nfView2.ResultImage = resultBitmaps[availableCount];
                if (nfView2.Template != null) nfView2.Template.Dispose();
                nfView2.Template = template;

                // Validamos que se haya escaneado un template válido
                bool templateValid = true;
                // A null template re-enables the form and leaves availableCount unchanged, so the
                // slot is reused.
                if (template == null)
                {
                    string temp = "Imagen capturada es de baja calidad";
                    formaInvocacion.Enabled = true;
                    templateValid = false;
                }

                // Revisamos que se hayan capturado el numero de muestras necesarias
                if (templateValid)
                {
                    Settings settings = Properties.Settings.Default;
                    // The slot counts only here, after a successful extraction; the round is
                    // complete when this reaches count.
                    availableCount++;
                    if (availableCount == count)
                    {
                        // Generalize combines all samples into one template and returns the index
                        // of the sample chosen to represent it; that sample's images and bitmaps
                        // then replace the last capture in the views and fields.
                        if (enrollMode && settings.FPUseGeneralization)
                        {
                            int index;
                            NfeExtractionStatus status;
                            Stopwatch sw2 = Stopwatch.StartNew();
                            try
                            {
                                template = Data.NFExtractor.Generalize(templates, out status, out index);
                            }
                            catch (Exception e)
                            {
                                string defaultDescription = string.Format("Error de Generalización: {0}", e.Message);
                                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", defaultDescription, 0, 0);
                                formaInvocacion.Enabled = true;
                                return;
                            }
                            sw2.Stop();
                            if (status != NfeExtractionStatus.TemplateCreated)
                            {
                                string msg = "Generalización fallida: " + status.ToString();
                                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", msg, 0, 0);
                                formaInvocacion.Enabled = true;
                                return;
                            }

                            nfView1.Image = bitmaps[index];
                            nfView2.Image = bitmaps[index];
                            nfView2.ResultImage = resultBitmaps[index];
                            // The per-sample template shown so far is disposed before the
                            // generalized one takes its place.
                            nfView2.Template.Dispose();
                            nfView2.Template = template;
                            this.image = images[index];
                            resultImage = resultImages[index];
                        }

                        // Runs once per completed round; Verificar goes to doVerify, which has an
                        // empty body, and doEnroll gets the last capture passed to this method.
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

                    // Runs after every accepted sample, not only at the end of a round, so
                    // picResultado always holds the latest shown bitmap that ObtenerTemplateHuella
                    // will read.
                    picResultado.Image = nfView1.Image;
                    formaInvocacion.Enabled = true;
                }

            }
            else
            {
                // Rejected images touch neither the slots nor availableCount, so the round keeps
                // the samples it already has.
                MessageBox.Show("No puede ser guardada la huella, ya que es de baja calidad. Intente de nuevo, gracias!");
            }
        }

        /// <summary>
        /// Inscribe al usuario de acuerdo a lo capturado
        /// </summary>
        /// <param name="image"></param>
        private void doEnroll(NImage image)
        {
            #region Buscar duplicado
            // With SearchForDuplicates, the current template is searched with matchAll false, so
            // the search stops at the first record with a nonzero score. A canceled search
            // discards the round through Clear; a hit reports that record's sCURP, hand and finger
            // and returns without enrolling; an exception shows a message box and falls through to
            // the id check.
            Settings settings = Properties.Settings.Default;
            if (settings.SearchForDuplicates)
            {
                try
                {
                    int tmpRecordCount;
                    int tmpCount;
                    List<MatchingResult> tmpResults;
                    TimeSpan tmpMatchTime;
                    TimeSpan tmpSchedulerTime;
                    bool tmpCanceled;

                    MatchingResult? tmpResult = Identify(Template.Save(),
                        false,      // matchAll
                        false,      // showAllResults
                        out tmpRecordCount,
                        out tmpCount,
                        out tmpResults,
                        out tmpMatchTime,
                        out tmpSchedulerTime, out tmpCanceled);
                    if (tmpCanceled)
                    {
                        Clear();
                        return;
                    }

                    if (tmpResult != null)
                    {
                        txtResultado.Text = GetStatusString(Utils.ErrorHuella.Enrolamiento_Con_Duplicado_Encontrado, 0,
                            tmpResult.Value.Record.sCURP, "",
                            tmpResult.Value.Record.iMano,
                            tmpResult.Value.Record.iDedo);
                        return;
                    }
                }
                catch (Exception e)
                {
                    MessageBox.Show("Error al enrolar:" + e.ToString());
                }
            }
            #endregion

            // Enrolamos al cliente
            if (txtId.Text.Trim() == "")
            {
                // No enroló porque no tiene el Id escrito
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Enrolamiento_Sin_Id, 0, "");
            }
            else
            {
                // Nothing is written to the database here; the trimmed id is kept in Id and
                // reported with the Identificado code and a score of 0.
                Id = txtId.Text.Trim();
                // Enroló correctamente
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Identificado, 0, Id);
            }
        }

        private void doVerify()
        {
        }

        /// <summary>
        /// Runs a search driven by MatchAllDatabase and ShowAllMatchingResults. Identify overwrites
        /// tmpRecordCount through its out parameter with the number of records actually compared,
        /// so 0 means nothing was compared; both that case and a null result are reported as
        /// No_Identificado, and a match reports score, RecordId, hand and finger.
        /// </summary>
        private void doIdentify()
        {
            Settings settings = Properties.Settings.Default;
            int tmpRecordCount = Data.Database.Records.Count;
            int tmpCount;
            List<MatchingResult> tmpResults;
            TimeSpan tmpMatchTime;
            TimeSpan tmpSchedulerTime;
            bool tmpCanceled = false;
            bool tmpFPUseG = Properties.Settings.Default.FPUseG;
            MatchingResult? tmpResult;
            try
            {
                tmpResult = Identify(Template.Save(),
                    settings.MatchAllDatabase,
                    settings.ShowAllMatchingResults,
                    out tmpRecordCount,
                    out tmpCount,
                    out tmpResults,
                    out tmpMatchTime,
                    out tmpSchedulerTime,
                    out tmpCanceled);
                if (tmpCanceled)
                {
                    txtResultado.Text = GetStatusString(Utils.ErrorHuella.Identificacion_Cancelada, 0, "");
                    return;
                }
            }
            catch (Exception e)
            {
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "",
                    e.Message, 0, 0);
                return;
            }
            string logText;
            if (tmpRecordCount == 0)
            {
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.No_Identificado, 0, "");
                logText = "No identificado.";
            }
            else if (tmpResult == null)
            {
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.No_Identificado, 0, "");
                logText = "No identificado";
            }
            else
            {
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Identificado, tmpResult.Value.Score, tmpResult.Value.RecordId,
                    "", tmpResult.Value.Record.iMano, tmpResult.Value.Record.iDedo);
                logText = String.Format("Identificado: \"{0}\"", tmpResult.Value.RecordId);
            }
        }

        /// <summary>
        /// The setter calls OnEnrollModeChanged even when the value does not change, so assigning
        /// it always clears collected samples.
        /// </summary>
        public bool EnrollMode
        {
            get
            {
                return enrollMode;
            }
            set
            {
                enrollMode = value;
                OnEnrollModeChanged();
            }
        }

        /// <summary>
        /// Read-only; it returns the generalized template after a generalized round, otherwise the
        /// last sample's template, and is null after Clear.
        /// </summary>
        public NFRecord Template
        {
            get
            {
                return template;
            }
        }

        #endregion

        // METODOS AGREGADOS
        private void ActivarScanner()
        {
            // Stops capture on every scanner of any existing static manager, then creates a
            // manager with an empty module list and disposes it before creating the one used, with
            // the selected modules. Added/removed handlers are attached before existing scanners
            // are started; any exception is reported, clears the flag and calls dispose, which
            // also releases the licenses.
            try
            {
                Settings settings = Properties.Settings.Default;
                selectedScannerModules = settings.SelectedFPScanners;
          

                if (BELDETOR.Framework.Util.Constants.ScannerMan != null)
                {
                    foreach (FPScanner scanner in BELDETOR.Framework.Util.Constants.ScannerMan.Scanners)
                    {
                        RemoveScanner(scanner);
                    }
                }
                BELDETOR.Framework.Util.Constants.ScannerMan = new Neurotec.DeviceManager.FPScannerMan("", formaInvocacion);
                BELDETOR.Framework.Util.Constants.ScannerMan.Dispose();
                BELDETOR.Framework.Util.Constants.ScannerMan = new Neurotec.DeviceManager.FPScannerMan(selectedScannerModules, formaInvocacion);

                // Add/remove scanners when they are plug/unplugged
                BELDETOR.Framework.Util.Constants.ScannerMan.ScannerAdded += new FPScannerManScannerEventHandler(scannerMan_ScannerAdded);
                BELDETOR.Framework.Util.Constants.ScannerMan.ScannerRemoved += new FPScannerManScannerEventHandler(scannerMan_ScannerRemoved);
                foreach (FPScanner scanner in BELDETOR.Framework.Util.Constants.ScannerMan.Scanners)
                {
                    OnNewScanner(scanner);
                }
            }
            catch (Exception ex)
            {
                string strError = ex.Message;
                lectorConectado = false;
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "",
                      strError, 0, 0);
                dispose();
            }
        }


        /// <summary>
        /// Each mode handler stores the mode in settings, which are not saved here, and applies it
        /// through setMode, which clears collected samples.
        /// </summary>
        private void menuModeEnroll_Click(object sender, EventArgs e)
        {
            Properties.Settings settings = Properties.Settings.Default;
            settings.ProgramMode = (uint)ProgramMode.Enrolar;
            setMode(ProgramMode.Enrolar);
        }

        private void menuModeVerify_Click(object sender, EventArgs e)
        {
            Properties.Settings settings = Properties.Settings.Default;
            settings.ProgramMode = (uint)ProgramMode.Verificar;
            setMode(ProgramMode.Verificar);
        }

        private void menuModeIdentify_Click(object sender, EventArgs e)
        {
            Properties.Settings settings = Properties.Settings.Default;
            settings.ProgramMode = (uint)ProgramMode.Identificar;
            setMode(ProgramMode.Identificar);
        }

        /// <summary>
        /// Activa el dispositivo de huella digital, empieza a escuchar el lector
        /// Aqui se pone en el InicioApp
        /// </summary>
        public void activate(ProgramMode modo)
        {
            // Order matters: the mode is set before licenses load, and the extractor, matcher,
            // database, dialog filters and scanners are created only when licenses are active. The
            // wait form closes in both cases, and with licenses the mode is applied again through
            // its menu handler, clearing the samples a second time.
            frmWait wait = new frmWait();
            wait.setEstado(frmWait.TipoEstado.Cargando);
            wait.Show();
            wait.Refresh();


            setStatus("Inicializando...");

            setMode(modo);

            cargarLicencias();
            Settings settings = Properties.Settings.Default;

            if (licenciasActivas)
            {
                Data.NFExtractor = new NFExtractor();
                Data.UpdateNfe();
                Data.UpdateNfeSettings();

                Data.NMatcher = new NMatcher();
                Data.UpdateNM();
                Data.UpdateNMSettings();

                availableScannerModules = FPScannerMan.GetAvailableModules().Split(new char[] {';'}, StringSplitOptions.RemoveEmptyEntries);

                settings.Save();

                Data.Database = new Database();

                openFileDialog.Filter = NImages.GetOpenFileFilterString(true, true);
                saveFileDialog.Filter = NImages.GetSaveFileFilterString();

                ActivarScanner();
            }
            wait.Close();

            if (licenciasActivas)
            {
                // Only a value outside the three modes, such as (ProgramMode)0, falls back to the
                // mode saved in settings.
                if (mode != ProgramMode.Enrolar && mode != ProgramMode.Identificar && mode != ProgramMode.Verificar)
                {
                    mode = (ProgramMode)settings.ProgramMode;
                }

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
        /// Stops capture on every scanner of the shared manager, then disposes the extractor and
        /// matcher; the manager object stays in Constants.ScannerMan.
        /// </summary>
        private void deactivate()
        {
            if (BELDETOR.Framework.Util.Constants.ScannerMan != null)
            {
                foreach (FPScanner scanner in BELDETOR.Framework.Util.Constants.ScannerMan.Scanners)
                {
                    RemoveScanner(scanner);
                }
            }

            Data.NFExtractor.Dispose();
            Data.NMatcher.Dispose();
        }

        private void setStatus(string status)
        {
        }

        /// <summary>
        /// EnrollMode is assigned first, so Clear sizes the slots for the new mode; mode is stored
        /// only after that.
        /// </summary>
        private void setMode(ProgramMode mode)
        {
            setStatus(mode.ToString());
            switch (mode)
            {
                case ProgramMode.Enrolar:
                    EnrollMode = true;
                    break;
                case ProgramMode.Identificar:
                    EnrollMode = false;
                    break;
                case ProgramMode.Verificar:
                    EnrollMode = false;
                    break;
            }
            this.mode = mode;
        }

        /// <summary>
        /// Returns the best-scoring record, or null when nothing scored above zero or the search
        /// was canceled. Worked threshold with FPUseG, 250 records and FPGPercent 10: (250 * 10 +
        /// 99) / 100 = 25, so at most 25 records are compared; without FPUseG every record is.
        /// IdentifyStart opens the session that IdentifyNext and IdentifyEnd use.
        /// </summary>
        private MatchingResult? Identify(byte[] template,
            bool matchAll,
            bool showAllResults,
            out int matchedCount,
            out int countThreshold,
            out List<MatchingResult> results,
            out TimeSpan matchTime,
            out TimeSpan seTime, out bool canceled)
        {

            #region GUI
            Settings settings = Properties.Settings.Default;

            // Data.Database is replaced with a new instance before the records are counted and
            // enumerated.
            RefreshDB();
            ProgressForm progressForm = new ProgressForm();
            progressForm.setTitle(mode.ToString());
            progressForm.setProgress(0);
            progressForm.Show();
            progressForm.Refresh();
            
            canceled = false;
            bool tmpFPUseG = settings.FPUseG;
            int dbCount = Data.Database.Records.Count;
            countThreshold = tmpFPUseG ? ((dbCount * settings.FPGPercent) + 99) / 100 : dbCount;
            // With FPUseG the records come from an enumerator built from the query template,
            // otherwise from the record collection in its own order.
            IEnumerable<HDDigitalHuellaDto> iterator = tmpFPUseG ?
              Data.Database.Records.GetEnumerator(template) :
              Data.Database.Records;
            results = new List<MatchingResult>();
            int maxMatchedScore = 0;
            MatchingResult? result = null;
            matchedCount = 0;
            Stopwatch sw = new Stopwatch();
            // sw1 covers the setup, IdentifyStart and IdentifyEnd; sw, started and stopped around
            // each IdentifyNext, adds up comparison time only.
            Stopwatch sw1 = Stopwatch.StartNew();
            #endregion

            try
            {
                Data.NMatcher.IdentifyStart(template);
            }
            catch (Exception e)
            {
                progressForm.Close();
                progressForm.Dispose();

                MessageBox.Show(String.Format("Error iniciando identificación: {0}", e.Message));
                // Each failure path closes the progress form, shows the message and rethrows as
                // ApplicationException, which doIdentify catches and doEnroll reports in a message
                // box.
                throw new ApplicationException(String.Format("Error iniciando identificación: {0}", e.Message));
            }
            sw1.Stop();
            using (IEnumerator<HDDigitalHuellaDto> enumerator = iterator.GetEnumerator())
            {
                while (enumerator.MoveNext())
                {
                    HDDigitalHuellaDto record = enumerator.Current;
                    // Records with no stored template are skipped without counting toward
                    // matchedCount or the threshold.
                    if (record.bHuella != null && record.bHuella.Length > 0)
                    {
                        // Poner en el progressbar el avance de la búsqueda
                        progressForm.setProgress(100 * matchedCount / dbCount);
                        progressForm.Refresh();
                        // DoEvents lets the Stop button on the progress form register, since the
                        // loop runs on the UI thread.
                        Application.DoEvents();
                        // Canceling closes the form, ends the matcher session, empties results,
                        // zeroes both times and returns null with canceled set.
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
                                Data.NMatcher.IdentifyEnd();
                            }
                            catch (Exception e)
                            {
                                MessageBox.Show(String.Format("Error finalizando identificación: {0}", e.Message));
                                throw new ApplicationException(String.Format("Error finalizando identificación: {0}", e.Message));
                            }

                            return null;
                        }

                        // Checked before comparing, so exactly countThreshold records are compared
                        // at most.
                        if (matchedCount >= countThreshold)
                        {
                            break;
                        }

                        sw.Start();

                        // Identificamos que el registro de nuestra base a comparar sea válido
                        int tmpScore;
                        try
                        {
                            // Utilizamos el metodo IdentifyNext de NMatcher, para hacer la busqueda 1:N
                            if (record.bHuella != null)
                                tmpScore = Data.NMatcher.IdentifyNext(record.bHuella);
                            else
                                tmpScore = 0;
                        }
                        catch (Exception e)
                        {
                            progressForm.Close();
                            progressForm.Dispose();

                            MessageBox.Show(String.Format("Error identificando: {0}", e.Message));
                            throw new ApplicationException(String.Format("Error identificando: {0}", e.Message));
                        }
                        sw.Stop();
                        
                        matchedCount++;
                        MatchingResult? tmpResult = null;
                        // Identificamos si el resultado del match es tan bueno como queremos o si el match dió cero resultados
                        if (tmpScore != 0 || showAllResults)
                        {
                            tmpResult = new MatchingResult(record, tmpScore);
                            results.Add(tmpResult.Value);
                        }

                        // Identificamos si el score que se extrajo no fue de cero, para ver
                        // si creció respecto a maxMatchedScore.
                        if (tmpScore != 0)
                        {
                            // Identificamos si el score que obtuvimos es mayor a maxMatchedScore
                            // para poder guardarlo en maxMatchedScore y moverlo a result
                            if (maxMatchedScore < tmpScore)
                            {
                                maxMatchedScore = tmpScore;
                                result = tmpResult;
                                // si no se quiere buscar en toda la base, basta con el primer resultado mejor
                                if (!matchAll)
                                {
                                    // terminamos el ciclo si ya no queremos mejores resultados
                                    break;
                                }
                            }
                        }
                    }
                }
            }
            progressForm.Close();
            progressForm.Dispose();

            sw1.Start();
            try
            {
                // Closes the session opened by IdentifyStart.
                Data.NMatcher.IdentifyEnd();
            }
            catch (Exception e)
            {
                MessageBox.Show(String.Format("Error finalizando identificación: {0}", e.Message));
                throw new ApplicationException(String.Format("Error finalizando identificación: {0}", e.Message));
            }

            sw1.Stop();
            matchTime = sw.Elapsed;
            seTime = sw1.Elapsed;
            return result;
        }

        /// <summary>
        /// Main licenses first; the outer catch handles only their failure and writes a message,
        /// while a BSS failure is caught inside and leaves licenciasActivas unchanged.
        /// </summary>
        private void cargarLicencias()
        {
            try
            {
                Utils.ObtainLicenses(licensesMain);
                try
                {
                    Utils.ObtainLicenses(licensesBss);
                    licenciasActivas = true;
                }
                catch
                { }
            }
            catch (Exception)
            {
                licenciasActivas = false;
                this.txtResultado.Text = "No se pudieron cargar las licencias de los lectores biométricos.";
            }
        }

        /// <summary>
        /// Both releases share one try, so if releasing the main licenses throws, the BSS license
        /// is not released.
        /// </summary>
        private void cerrarLicencias()
        {
            try
            {
                Utils.ReleaseLicenses(licensesMain);
                Utils.ReleaseLicenses(licensesBss);
            }
            catch (Exception e)
            {
                MessageBox.Show("Error. Details: " + e.Message, "Huella digital", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

        }

        /// <summary>
        /// Entry for images that do not come from a scanner; fromFile is true, and conversion or
        /// processing errors are written to txtResultado as device errors.
        /// </summary>
        public void RecognizeBitmap(Bitmap bitmap)
        {
            try
            {
                NGrayscaleImage image = openBitmap(bitmap);
                OnImage(image, String.Format("Imagen cargada del bitmap "), true);
            }
            catch (Exception ex)
            {
                String errCad = String.Format("Error cargando bitmap: {0}", ex.Message);
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "",
                errCad, 0, 0);
            }
        }

        /// <summary>
        /// Converts any bitmap to a grayscale NGrayscaleImage with the source's horizontal and
        /// vertical resolution; if FromBitmap throws, the status text is written and null is
        /// returned.
        /// </summary>
        private NGrayscaleImage openBitmap(Bitmap bitmap)
        {
            NImage image = null;

            try
            {
                image = NImage.FromBitmap(bitmap);
            }
            catch (Exception ax)
            {
                String errCad = String.Format("Error cargando bitmap: {0}", ax.Message);
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "",
                errCad, 0, 0);

                return null;
            }
            Settings settings = Properties.Settings.Default;
            float oldResolutionHorz = image.HorzResolution;
            float oldResolutionVert = image.VertResolution;
            return (NGrayscaleImage)NImage.FromImage(NPixelFormat.Grayscale, 0, oldResolutionHorz, oldResolutionVert, image);
        }

        /// <summary>
        /// Libera recursos de la huella
        /// </summary>
        public void dispose()
        {
            frmWait wait = new frmWait();
            wait.setEstado(frmWait.TipoEstado.Descargando);
            wait.Show();
            wait.Refresh();

            if (licenciasActivas)
            {
                deactivate();          
                cerrarLicencias();
            }

            wait.Close();
        }


        /// <summary>
        /// Shortcut for codes without a description, hand or finger: passes an empty description
        /// and zeros.
        /// </summary>
        private string GetStatusString(Utils.ErrorHuella errorCode, int score, string id)
        {
            return GetStatusString(errorCode, score, id, "", 0, 0);
        }

        private string GetStatusString(Utils.ErrorHuella errorCode, int score, string id,
            string defaultDescription, int iMano, int iDedo)
        {
            return (int)errorCode + "@"
                    + Utils.GetErrorDescription(errorCode, defaultDescription)
                    + "@"
                    + score + "@" + id
                    + "@" + iMano.ToString()
                    + "@" + iDedo.ToString();
        }

        /// <summary>
        /// Descarta las muestras capturadas y limpia la vista
        /// </summary>
        public void CancelarCaptura()
        {
            // Discards the round's samples and resets the views, the status text and the slot
            // count for the current mode.
            Clear();
        }

        /// <summary>
        /// Devuelve si un lector biométrico de huella digital está conectado
        /// </summary>
        /// <returns></returns>
        public bool DispositivoConectado()
        {
            // Reflects the last scanner start, stop or removal event, not a live device check.
            return lectorConectado;
        }

        /// <summary>
        /// Detaching with new delegate instances works because delegates with the same target and
        /// method compare equal; the flag is cleared only if StopCapturing succeeds.
        /// </summary>
        private void RemoveScanner(FPScanner scanner)
        {
            scanner.IsCapturingChanged -= new EventHandler(scanner_IsCapturingChanged);
            scanner.FingerPlaced -= new EventHandler(scanner_FingerPlaced);
            scanner.FingerRemoved -= new EventHandler(scanner_FingerRemoved);
            scanner.ImageScanned -= new FPScannerImageScannedEventHandler(scanner_ImageScanned);
            try
            {
                scanner.StopCapturing();
                lectorConectado = false;
            }
            catch (Exception e)
            {
                string defaultDescription = string.Format("Error Deteniendo el Lector Biométrico {0}: {1}", scanner.Id, e.Message);
                txtResultado.Text = GetStatusString(Utils.ErrorHuella.Error_Dispositivo, 0, "", defaultDescription, 0, 0);
            }
        }

        /// <summary>
        /// Quality gate run before a sample is stored: the image goes through a bitmap and
        /// openBitmap, then a trial extraction. Any non-null template counts as valid whatever its
        /// status, and any exception counts as invalid.
        /// </summary>
        private bool HuellaValida(NGrayscaleImage huella)
        {
            bool esValida;
            // Intentio crear una huella valida
            try
            {
                NfeExtractionStatus status;
                
                Bitmap bitmap = huella.ToBitmap();
                NGrayscaleImage image = openBitmap(bitmap);

                NFRecord tempHuella = Data.NFExtractor.Extract(image, NFPosition.Unknown, NFImpressionType.LiveScanPlain, out status);
                if (tempHuella != null)
                {
                    esValida = true;
                }
                else
                {
                    esValida = false;
                }
            }
            catch (Exception)
            {
                esValida = false;
            }
            return esValida;
        }

        /// <summary>
        /// Obtiene el template de la huella digital (archivo binario),
        /// que ocupará la base de datos para hacer match 1:1 o 1:N
        /// </summary>
        /// <returns></returns>
        public byte[] ObtenerTemplateHuella()
        {
            // Extracts again from the bitmap shown in picResultado by saving it as BMP to a memory
            // stream and reloading it, so the bytes come from that displayed sample and not from
            // the stored or generalized template. Returns null when there is no image or no
            // template; errors show a message and throw ApplicationException.
            try
            {
                
                if (picResultado.Image != null)
                {
                    NfeExtractionStatus status;
                    MemoryStream memory = new MemoryStream();
                    picResultado.Image.Save(memory, ImageFormat.Bmp);
                    memory.Position = 0;
                    Bitmap bitmap = (Bitmap)Image.FromStream(memory);
                    NGrayscaleImage image = openBitmap(bitmap);

                    NFRecord tempHuella = Data.NFExtractor.Extract(image, NFPosition.Unknown, NFImpressionType.LiveScanPlain, out status);
                    if (tempHuella != null)
                    {
                        return tempHuella.Save();
                    }
                }
            }
            catch (Exception expError)
            {
                MessageBox.Show(String.Format("Error obteniendo template: {0}", expError.Message));
                throw new ApplicationException(String.Format("Error obteniendo template: {0}", expError.Message));
            }           
            return null;
        }

        private void RefreshDB()
        {
            // Called at the start of each Identify, so every search works on a new Database
            // instance.
            Data.Database = new Database();            
        }
    }
}
