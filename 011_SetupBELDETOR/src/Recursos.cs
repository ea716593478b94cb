using System.Drawing;

namespace SetupBELDETOR
{
    /// <summary>
    /// Imágenes de estado del grid de progreso; placeholders en blanco (el proyecto no trae sus imágenes).
    /// </summary>
    internal static class Recursos
    {
        internal static Bitmap Espera { get { return Blanco(); } }
        internal static Bitmap Proceso { get { return Blanco(); } }
        internal static Bitmap Correcto { get { return Blanco(); } }
        internal static Bitmap Error { get { return Blanco(); } }

        private static Bitmap Blanco()
        {
            Bitmap imagen = new Bitmap(16, 16);
            using (Graphics g = Graphics.FromImage(imagen))
            {
                g.Clear(Color.White);
            }
            return imagen;
        }
    }
}
