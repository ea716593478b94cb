using System.Drawing;

namespace SetupBELDETOR
{
    /// <summary>
    /// Un paso del respaldo, tal como lo muestra el grid de progreso (columnas Numero, Progreso, Nombre, Informacion).
    /// </summary>
    public class ProcesoInstalacion
    {
        public int Numero { get; set; }
        public Bitmap Progreso { get; set; }
        public string Nombre { get; set; }
        public string Informacion { get; set; }
    }
}
