using System;
using System.Collections;
using BELDETOR.Dto;
using DShowNET;
using DShowNET.Device;




namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// Permite controlar la cámara de video para tomar fotografías.
    /// </summary>
    public static class Video
    {
        //Identificadores generales de las imágenes tomadas con la cámara y las imágenes asignadas a las variables 
        //de cada Jsp para persusitrse en BD
        public const String FTemporalNino = "FTemporalNino.jpg";
        public const String FTemporalAsegurado = "FTemporalAseg.jpg";
        public const String FTemporalNinoCamara = "FTemporalNinoDeCamara.jpg";
        public const String FTemporalAseguradoCamara = "FTemporalAsegDeCamara.jpg";
        public const String FTemporalAutorizadoCamara = "FTemporalAutorDeCamara.jpg";
        public const String FTemporal = "FTemporal.jpg";
        public const String FTemporalImpresionCamara = "FTemporalImpresionCamara.jpg";

        private static ArrayList lstDevices = new ArrayList();
        private static int iDevice = 0;
        private static int hHwnd;                           
        private static String sMensajeStartPreview = "";

        public static ArrayList lstDevicesVideo
        {
            set { lstDevices = value; }
            get { return lstDevices; }
        }

        /// <summary>
        /// Este metodo  se encarga de obtener  la lista de dispositivos de video que tiene la máquina.
        /// </summary>
        private static void LoadDeviceList()
        { 
            string strName = "".PadRight(100);
            string strVersion = "".PadRight(100);
            
            bool bContinue = false;
            short i = 0;
            lstDevices.Clear();
            do
            {
                // and try to see if its valid
                bContinue = Capture.capGetDriverDescriptionA(i, ref strName, 100, ref strVersion, 100);

                // if its valid then the name is 
                // going to be in strName
                // if not then we are done 
               
                if (bContinue) 
                    lstDevices.Add(strName.Trim().Replace("\0",""));
                i++;
                // if there are no camera's it's not going to worry
                // because bContinue was set to FALSE
                // hence terminating the loop.
            }
            while (bContinue);
        }

        /// <summary>
        /// Este metodo  se encarga de validar si existen dispositivos de video instalados en la máquina.
        /// Regresa true si se encontraron los dispositivos de video
        /// </summary>
        private static Boolean checkDeviceList( )
        {
            if (lstDevices.Count > 0)
            {
                iDevice = lstDevices.Count - 1 ;
                return true;
            }
            else
            {
                
                return false;
            }
        }
        
        /// <summary>
        /// Este metodo  se encarga finalizar la visión preliminar del video.
        /// </summary>
        private static void stopPreviewPrivate()
        {   
            Capture.SendMessage(hHwnd, Capture.WM_CAP_DRIVER_DISCONNECT, iDevice, 0);
            Capture.DestroyWindow(hHwnd);
        }

        /// <summary>
        /// Este metodo  se encarga finalizar la visión preliminar del video.
        /// </summary>
        public static void stopPreview()
        {
            Capture.SendMessage(hHwnd, Capture.WM_CAP_DRIVER_DISCONNECT, iDevice, 0);
            Capture.DestroyWindow(hHwnd);
        }


        /// <summary>
        /// Este metodo  se encarga iniciar el video mediante la librería VideoCapture.
        /// </summary>
        private static Boolean startPreview(int pictureHandle, int pictureHeight, int pictureWidth)
        {
            //Estos valores  obtuvieron de manera experimental
            //sin cabiar la relación de aspecto no cambian los tamaños de la imagen
            //solo se hace Crop  de la imagen
            int pictureHeightAspect =  (int) (pictureHeight * 2.28);
            int pictureWidthAspect = (int)(pictureWidth * 3.1); 
              
            hHwnd = Capture.capCreateCaptureWindowA(iDevice.ToString(), Capture.WS_VISIBLE | Capture.WS_CHILD, -95, -80, 640, 480, pictureHandle, 0);


            if (Capture.SendMessage(hHwnd, Capture.WM_CAP_DRIVER_CONNECT, iDevice, 0) > 0)
            {
                Capture.SendMessage(hHwnd, Capture.WM_CAP_SET_SCALE, 1, 0);
                Capture.SendMessage(hHwnd, Capture.WM_CAP_SET_PREVIEWRATE, 0x42, 0);
                Capture.SendMessage(hHwnd, Capture.WM_CAP_SET_PREVIEW, 1, 0);

                Capture.SetWindowPos(hHwnd, 0x1, 0, 0, pictureWidthAspect, pictureHeightAspect, Capture.SWP_NOMOVE | Capture.SWP_NOZORDER);
                return true;
            }
            else
            {
                Capture.DestroyWindow(hHwnd);
                return false;
            }
        }

        
        /// <summary>
        /// Este metodo  se encarga iniciar el video; primero detiene el video que estaba corriendo y 
        /// luego inicia una nueva sesión del video
        /// </summary>
        public static String IniciarVideoPrivate(int pictureHandle, int pictureHeight, int pictureWidth)
        {
            stopPreviewPrivate();
            sMensajeStartPreview = "";

            if (!startPreview(pictureHandle, pictureHeight, pictureWidth))
                sMensajeStartPreview = "No es posible cargar el dispositivo, reinstale su cámara e intente de nuevo por favor";

            return sMensajeStartPreview;
        }


        /// <summary>
        /// Este metodo  se encarga iniciar el video; primero detiene el video que estaba corriendo y 
        /// luego inicia una nueva sesión del video
        /// </summary>
        public static String IniciarVideo(int pictureHandle, int pictureHeight, int pictureWidth)
        {
            stopPreviewPrivate();
            sMensajeStartPreview = "";

            if (!startPreview(pictureHandle, pictureHeight, pictureWidth))
                sMensajeStartPreview = "No es posible cargar el dispositivo, reinstale su cámara e intente de nuevo por favor";
            

            return sMensajeStartPreview; 
        }

        /// <summary>
        /// Toma un bitmap y recorta el área indicada; si el área no cabe en la imagen regresa el bitmap original
        /// </summary>
        private static System.Drawing.Bitmap Crop(System.Drawing.Bitmap bmp, int x, int y, int Width, int Height)
        {

            if (bmp.Width >= Width + x && bmp.Height >= Height + y)
            {
                System.Drawing.Bitmap bmpCrop = new System.Drawing.Bitmap(Width, Height);
                for (int i = 0; i < Width; i++)
                {
                    for (int j = 0; j < Height; j++)
                    {
                        System.Drawing.Color col = bmp.GetPixel(x + i, y + j);
                        bmpCrop.SetPixel(i, j, col);

                    }
                }
                return bmpCrop;
            }
            else
            {
                return bmp;
            }
        }

        /// <summary>
        /// Este metodo  se encarga de obtener la imagen proveniente del video.
        /// </summary>
        public static System.Drawing.Bitmap AsignarFoto(String FotoTemporalCamara, int pictureHeight, int pictureWidth)
        {
            Capture.SendMessage(hHwnd, Capture.WM_CAP_FILE_SAVEDIB, 0, Constants.gsAppPath + FTemporal);
            stopPreviewPrivate();
            //visualizar imagen sea mostrada en el pictureBox.
            System.IO.FileStream fs = new System.IO.FileStream(Constants.gsAppPath + FTemporal, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite);
            System.Drawing.Bitmap bmp = new System.Drawing.Bitmap(fs);
            bmp = Crop(bmp, pictureWidth, (int)(pictureHeight / 1.5), pictureWidth, pictureHeight);
            bmp.Save(Constants.gsAppPath + FotoTemporalCamara, System.Drawing.Imaging.ImageFormat.Jpeg);
            fs.Flush();
            fs.Close();

            return bmp;
        }

        /// <summary>
        /// Este metodo  tiene como función inicializar los drivers instalados en la máquina:
        /// </summary>
        public static String Shot(int pictureHandle, int pictureHeight, int pictureWidth)
        {
// ESTAS LíNEAS SON INDISPENSABLES AUNQUE NO SE LES VEA EL CASO
//PUES lo que hcen es iniciar los drivers y generar mas adelante el 
//loadDeviceList de lo contrario no hay forma de ver los drivers.
            DsDev Dsources = new DsDev();
            FilterCategory FilterInfoDeviceLoad = new FilterCategory();

            LoadDeviceList();

            if (!checkDeviceList())
                return sMensajeStartPreview="No existen drivers.";
            else if (!String.IsNullOrEmpty(IniciarVideoPrivate(pictureHandle, pictureHeight, pictureWidth)))
                return sMensajeStartPreview;
            else 
                return sMensajeStartPreview; 
        }
        
        
    }
}
