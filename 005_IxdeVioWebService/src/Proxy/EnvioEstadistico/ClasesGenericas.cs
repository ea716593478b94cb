/*
 * Four ArrayList subclasses give typed access to web service DTOs. Agregar appends an item, either
 * given or built from loose values, and returns its index. The indexer casts each stored object
 * back to its type, and Arreglo copies the contents into a typed array of the same length. Because
 * the inherited Add(object) and Insert still accept any object, a wrong type is noticed only when
 * the indexer or Arreglo casts it, which throws InvalidCastException.
 */
using System;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico 
{
    /// <summary>
    /// Collects IndicadorPersonalDto items from the statistics reception service types.
    /// </summary>
    public class IndicadorPersonalRows : ArrayList {
        public IndicadorPersonalRows() { }
        public int Agregar(IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto item)
       {
           // ArrayList.Add returns the new position, so the third call on a fresh list returns 2.
           return base.Add((object)item);
       }

        public IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto this[int index]
       {
           get { return ((IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto)base[index]); }
           set { base[index] = value; }
       }

        /// <summary>
        /// Copies element by element through the typed indexer, in list order. An empty list yields
        /// a zero-length array rather than null.
        /// </summary>
        public IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto[] Arreglo() 
        {
            IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto[] vsRetornar = 
                new IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto[base.Count];
            for (int i = 0; i < base.Count; i++) 
            {
                vsRetornar[i] = this[i];
            }
            return vsRetornar; 
        }
  }

    public class ListaAsistenciaRows : ArrayList
    {
        public ListaAsistenciaRows() { }
        public int Agregar(IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto item)
        {
            return base.Add((object)item);

        }

        /// <summary>
        /// Builds one ListaAsistenciaDto from sixteen values, copying each into the field of the
        /// same name with no conversion or check.
        /// </summary>
        public int Agregar(String CveNumeroSala,
            String CveTurno,
            String TipoAsistencia,
            String CURPNino,
            DateTime FechaInscripcion,
            DateTime Fecha,
            Boolean EsAseguradoDRARONO,
            String SalaAnterior,
            String HoraEntrada,
            Int16 CveTipoPersonaEntrada,
            Int16 EsManualEntrada,
            String CvePersonaAutorizadaEntrada,
            String HoraSalida,
            Int16 CveTipoPersonaSalida,
            Int16 EsManualSalida,
            String CvePersonaAutorizadaSalida)
        {

            IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto item = new IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto();

            item.CveNumeroSala = CveNumeroSala;
            item.CveTurno = CveTurno;
            item.TipoAsistencia = TipoAsistencia;
            item.CURPNino = CURPNino;
            item.FechaInscripcion = FechaInscripcion;
            item.Fecha = Fecha;
            item.EsAseguradoDRARONO = EsAseguradoDRARONO;
            
            item.SalaAnterior= SalaAnterior ;
            item.HoraEntrada= HoraEntrada ;
            item.CveTipoPersonaEntrada= CveTipoPersonaEntrada ;
            item.EsManualEntrada= EsManualEntrada ;
            item.CvePersonaAutorizadaEntrada= CvePersonaAutorizadaEntrada ;
            item.HoraSalida = HoraSalida;
            item.CveTipoPersonaSalida= CveTipoPersonaSalida ;
            item.EsManualSalida= EsManualSalida ;
            item.CvePersonaAutorizadaSalida = CvePersonaAutorizadaSalida;
            // Returns the index of the new row, like the other overload.
            return base.Add((object)item);
            

        }

        public IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto this[int index]
        {
            get { return ((IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto)base[index]); }
            set { base[index] = value; }
        }

        public IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto[] Arreglo()
        {
            IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto[] vsRetornar =
                new IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto[base.Count];
            for (int i = 0; i < base.Count; i++)
            {
                vsRetornar[i] = this[i];
            }
            return vsRetornar;
        }
    }

    public class ListaSalasDisponibilidadRows : ArrayList {
        public ListaSalasDisponibilidadRows() { }
        public int Agregar(IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto item) 
        {
            return base.Add((object)item);
        }

        /// <summary>
        /// Builds a room availability row. Disponibles is stored as passed and is not derived from
        /// Capacidad and Ocupados, so a caller passing 20, 15 and 3 stores 3.
        /// </summary>
        public int Agregar(String CveNumeroSala, Int32 Capacidad, Int32 Ocupados , Int32 Disponibles, string MesInfo) {

           IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto item = new IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto();

           item.CveNumeroSala = CveNumeroSala;
           item.Capacidad = Capacidad;
           item.Ocupados = Ocupados;
           item.Disponibles = Disponibles;
            item.MesInfo = MesInfo;
            return base.Add((object)item);
        
        }

        /// <summary>
        /// Casting getter: it throws InvalidCastException if another type was placed at that index,
        /// and ArgumentOutOfRangeException outside 0 to Count-1.
        /// </summary>
        public IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto this[int index] 
        {
            get { return ((IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto)base[index]); }
            set { base[index] = value; }
        }

        public IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto[] Arreglo() 
        {
            IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto[] vsRetornar = 
                new IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto[base.Count];
            for (int i = 0; i < base.Count; i++) 
            {
                vsRetornar[i] = this[i];
            }
            return vsRetornar; 
        }
     }

    /// <summary>
    /// Unlike the attendance and room classes, this one has no Agregar overload that builds the DTO
    /// from loose values.
    /// </summary>
    public class ReporteEstadisticoRows : ArrayList
    {
       public ReporteEstadisticoRows() { }
       public int Agregar(IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto item)
       {
           return base.Add((object)item);
       }

       public IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto this[int index]
       {
           get { return ((IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto)base[index]); }
           set { base[index] = value; }
       }

       /// <summary>
       /// Delegates to ArrayList.ToArray and still returns object[]; a typed
       /// ReporteEstadisticoDto[] can be obtained only through Arreglo.
       /// </summary>
       public override object[] ToArray()
       {
           return base.ToArray();
       }

       /// <summary>
       /// Fills Count slots from index 0 upward through the typed indexer, like the other Arreglo
       /// methods.
       /// </summary>
       public IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto[] Arreglo()
       {
           IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto[] vsRetornar =
               new IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto[base.Count];
           for (int i = 0; i < base.Count; i++)
           {
               vsRetornar[i] = this[i];
           }
           return vsRetornar;
       }
    }
}
