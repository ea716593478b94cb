/*
 * Gives each sync record type its own list class built on ArrayList. Callers fill a list with
 * Agregar and read it back through a typed indexer. Arreglo then turns the contents into an array.
 * The lists over BELDETOR.Dto.BDSIAGSync types produce one Newtonsoft JSON string per element,
 * while the three lists over wsBeldetorSyncSmartClient types copy the elements into a typed array.
 * No state is shared between the classes, and Arreglo reflects only what the list holds when it is
 * called, so it belongs after the last Agregar.
 */
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Web.Script.Serialization;
using BELDETOR.Dto.BDSIAGSync;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    #region rows
    /// <summary>
    /// List of ExamenMedicoDtoSync records. Its typed Agregar, casting indexer and JSON-producing
    /// Arreglo are the pattern every string-returning list below repeats with its own element type.
    /// </summary>
    public class ExamenMedicoRows : System.Collections.ArrayList
    {
        #region Un row.
        public ExamenMedicoRows()
        {
        }

        /// <summary>
        /// Returns the zero-based index ArrayList.Add gave the item, which equals Count before the
        /// call: 0 for the first item, 3 for the fourth. Null and duplicate items are accepted,
        /// since ArrayList allows both.
        /// </summary>
        public int Agregar(ExamenMedicoDtoSync item)
        {
            return base.Add(item);
        }

        /// <summary>
        /// Hides the inherited object indexer with a typed one. The getter casts, so an object of
        /// another type put in through the inherited Add or Insert throws InvalidCastException on
        /// read. An index below 0 or at or above Count throws ArgumentOutOfRangeException from
        /// ArrayList, on get and on set alike.
        /// </summary>
        public ExamenMedicoDtoSync this[int index]
        {
            get
            {
                return (ExamenMedicoDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        /// <summary>
        /// Serializes each element on its own with Newtonsoft.Json default settings, giving a
        /// string array of length Count in list order. With three items added, result[0] is the
        /// JSON of the first one added. An empty list yields an empty array, and a null element
        /// becomes the string "null".
        /// </summary>
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                // Reading through this[i] applies the typed cast, so an element of another type
                // fails here instead of being serialized.
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// Same shape as ExamenMedicoRows, holding JustificacionDtoSync records. Agregar, the indexer
    /// and Arreglo keep the same index, null and range rules.
    /// </summary>
    public class JustificacionRows : System.Collections.ArrayList
    {
        #region Un row.
        public JustificacionRows()
        {
        }

        public int Agregar(JustificacionDtoSync item)
        {
            return base.Add(item);
        }

        public JustificacionDtoSync this[int index]
        {
            get
            {
                return (JustificacionDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        /// <summary>
        /// Each entry is a separate JSON document rather than one JSON array, so whoever receives
        /// the result must parse the strings one by one.
        /// </summary>
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// Unlike the JSON-producing lists, this one holds wsBeldetorSyncSmartClient.NinoResponsableDto
    /// objects, and its Arreglo hands them over unserialized. Indexer and Agregar follow the same
    /// rules as ExamenMedicoRows.
    /// </summary>
    public class NinoResponsableRows : System.Collections.ArrayList
    {
        #region Un row.
        public NinoResponsableRows()
        {
        }

        /// <summary>
        /// Takes only the proxy DTO type, so data held in the BDSIAGSync DTO types has to be turned
        /// into a wsBeldetorSyncSmartClient.NinoResponsableDto before it can be added here.
        /// </summary>
        public int Agregar(wsBeldetorSyncSmartClient.NinoResponsableDto item)
        {
            return base.Add(item);
        }

        /// <summary>
        /// Typed indexer with the same cast and range rules as the one in ExamenMedicoRows.
        /// </summary>
        public wsBeldetorSyncSmartClient.NinoResponsableDto this[int index]
        {
            get
            {
                return (wsBeldetorSyncSmartClient.NinoResponsableDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        /// <summary>
        /// Returns a new array of length Count, in list order, holding the elements themselves
        /// rather than JSON. This lets the result go straight to the wsBeldetorSyncSmartClient proxy
        /// types.
        /// </summary>
        public wsBeldetorSyncSmartClient.NinoResponsableDto[] Arreglo()
        {
            // The array length is fixed from Count at this moment. An empty list gives an empty
            // array, never null.
            wsBeldetorSyncSmartClient.NinoResponsableDto[] cadenaArreglo = new wsBeldetorSyncSmartClient.NinoResponsableDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = this[i];
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of NinosTallaPesoDtoSync records for the JSON path. Agregar returns the new element's
    /// index, and the indexer casts on read.
    /// </summary>
    public class NinosTallaPesoRows : System.Collections.ArrayList
    {
        #region Un row.
        public NinosTallaPesoRows()
        {
        }

        public int Agregar(NinosTallaPesoDtoSync item)
        {
            return base.Add(item);
        }

        public NinosTallaPesoDtoSync this[int index]
        {
            get
            {
                return (NinosTallaPesoDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        /// <summary>
        /// One JSON string per record, in the order the records were added.
        /// </summary>
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_CatProveedorDtoSync records. It follows the ExamenMedicoRows rules for Agregar,
    /// the indexer and Arreglo.
    /// </summary>
    public class Pca_CatProveedorRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_CatProveedorRows()
        {
        }

        public int Agregar(Pca_CatProveedorDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_CatProveedorDtoSync this[int index]
        {
            get
            {
                return (Pca_CatProveedorDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }
    /// <summary>
    /// List of Pca_CensoDtoSync records. It is kept apart from Pca_Censo_DetalleRows.
    /// </summary>
    public class Pca_CensoRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_CensoRows()
        {
        }

        public int Agregar(Pca_CensoDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_CensoDtoSync this[int index]
        {
            get
            {
                return (Pca_CensoDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        /// <summary>
        /// Serializes only this list's own records. Detail rows held in a Pca_Censo_DetalleRows
        /// come out of that list's Arreglo as a second, independent array.
        /// </summary>
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_Censo_DetalleDtoSync records. It uses the same typed add, cast and per-element
    /// JSON pattern.
    /// </summary>
    public class Pca_Censo_DetalleRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_Censo_DetalleRows()
        {
        }

        public int Agregar(Pca_Censo_DetalleDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_Censo_DetalleDtoSync this[int index]
        {
            get
            {
                return (Pca_Censo_DetalleDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_ConcentradoRacionesDtoSync records. Arreglo returns one JSON string per record,
    /// and an empty list gives an empty array.
    /// </summary>
    public class Pca_ConcentradoRacionesRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_ConcentradoRacionesRows()
        {
        }

        public int Agregar(Pca_ConcentradoRacionesDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_ConcentradoRacionesDtoSync this[int index]
        {
            get
            {
                return (Pca_ConcentradoRacionesDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_ControlFrutasMinutaDesarrolladaDtoSync records. It follows the same rules for
    /// Agregar, the indexer and Arreglo.
    /// </summary>
    public class Pca_ControlFrutasMinutaDesarrolladaRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_ControlFrutasMinutaDesarrolladaRows()
        {
        }

        public int Agregar(Pca_ControlFrutasMinutaDesarrolladaDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_ControlFrutasMinutaDesarrolladaDtoSync this[int index]
        {
            get
            {
                return (Pca_ControlFrutasMinutaDesarrolladaDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_IntercambioTiempoAlimentacionDtoSync records. The indexer throws on an index
    /// outside 0 to Count minus 1.
    /// </summary>
    public class Pca_IntercambioTiempoAlimentacionRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_IntercambioTiempoAlimentacionRows()
        {
        }

        public int Agregar(Pca_IntercambioTiempoAlimentacionDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_IntercambioTiempoAlimentacionDtoSync this[int index]
        {
            get
            {
                return (Pca_IntercambioTiempoAlimentacionDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_MinutaDesarrolladaDtoSync records. It is kept separate from its detail list,
    /// Pca_MinutaDesarrollada_DetalleRows.
    /// </summary>
    public class Pca_MinutaDesarrolladaRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_MinutaDesarrolladaRows()
        {
        }

        public int Agregar(Pca_MinutaDesarrolladaDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_MinutaDesarrolladaDtoSync this[int index]
        {
            get
            {
                return (Pca_MinutaDesarrolladaDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        /// <summary>
        /// Serializes only this list's records. Records in a Pca_MinutaDesarrollada_DetalleRows
        /// list come out of that list's own Arreglo.
        /// </summary>
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_MinutaDesarrollada_DetalleDtoSync records. Agregar returns each record's
    /// position, starting at 0.
    /// </summary>
    public class Pca_MinutaDesarrollada_DetalleRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_MinutaDesarrollada_DetalleRows()
        {
        }

        public int Agregar(Pca_MinutaDesarrollada_DetalleDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_MinutaDesarrollada_DetalleDtoSync this[int index]
        {
            get
            {
                return (Pca_MinutaDesarrollada_DetalleDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_MovimientosStockDtoSync records. Arreglo yields one JSON string per record, in
    /// insertion order.
    /// </summary>
    public class Pca_MovimientosStockRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_MovimientosStockRows()
        {
        }

        public int Agregar(Pca_MovimientosStockDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_MovimientosStockDtoSync this[int index]
        {
            get
            {
                return (Pca_MovimientosStockDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_OrdenCompraDtoSync records. Its detail records go in
    /// Pca_OrdenCompra_DetalleRows, whose Arreglo is a separate call.
    /// </summary>
    public class Pca_OrdenCompraRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_OrdenCompraRows()
        {
        }

        public int Agregar(Pca_OrdenCompraDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_OrdenCompraDtoSync this[int index]
        {
            get
            {
                return (Pca_OrdenCompraDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// List of Pca_OrdenCompra_DetalleDtoSync records. It follows the same pattern as the other
    /// JSON-producing lists.
    /// </summary>
    public class Pca_OrdenCompra_DetalleRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_OrdenCompra_DetalleRows()
        {
        }

        public int Agregar(Pca_OrdenCompra_DetalleDtoSync item)
        {
            return base.Add(item);
        }

        public Pca_OrdenCompra_DetalleDtoSync this[int index]
        {
            get
            {
                return (Pca_OrdenCompra_DetalleDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// The element type here is Pca_StockAlimentos_DetalleDtoDSync, and Agregar and the indexer
    /// take only that type. Arreglo still yields one JSON string per element.
    /// </summary>
    public class Pca_StockAlimentos_DetalleRows : System.Collections.ArrayList
    {
        #region Un row.
        public Pca_StockAlimentos_DetalleRows()
        {
        }

        public int Agregar(Pca_StockAlimentos_DetalleDtoDSync item)
        {
            return base.Add(item);
        }

        public Pca_StockAlimentos_DetalleDtoDSync this[int index]
        {
            get
            {
                return (Pca_StockAlimentos_DetalleDtoDSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        public string[] Arreglo()
        {
            string[] cadenaArreglo = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                // Newtonsoft serializes the element's runtime type, so the JSON carries whatever
                // public members that type exposes.
                cadenaArreglo[i] = Newtonsoft.Json.JsonConvert.SerializeObject(this[i]);
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// Same pattern as NinoResponsableRows, but for wsBeldetorSyncSmartClient.PersonaAutorizadaDto.
    /// Arreglo keeps the objects as they are.
    /// </summary>
    public class PersonaAutorizadaRows : System.Collections.ArrayList
    {
        #region Un row.
        public PersonaAutorizadaRows()
        {
        }

        /// <summary>
        /// Accepts only the proxy PersonaAutorizadaDto type and returns the index ArrayList.Add
        /// assigned.
        /// </summary>
        public int Agregar(wsBeldetorSyncSmartClient.PersonaAutorizadaDto item)
        {
            return base.Add(item);
        }

        /// <summary>
        /// Casting indexer with the same InvalidCastException and ArgumentOutOfRangeException rules
        /// as the other lists.
        /// </summary>
        public wsBeldetorSyncSmartClient.PersonaAutorizadaDto this[int index]
        {
            get
            {
                return (wsBeldetorSyncSmartClient.PersonaAutorizadaDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Builds a PersonaAutorizadaDto array of length Count in list order. An empty list gives
        /// an empty array.
        /// </summary>
        public wsBeldetorSyncSmartClient.PersonaAutorizadaDto[] Arreglo()
        {
            wsBeldetorSyncSmartClient.PersonaAutorizadaDto[] cadenaArreglo = new wsBeldetorSyncSmartClient.PersonaAutorizadaDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = this[i];
            }
            return cadenaArreglo;
        }
        #endregion

    }

    /// <summary>
    /// Same pattern as NinoResponsableRows, but for wsBeldetorSyncSmartClient.EmpresaAseguradoDto.
    /// Arreglo keeps the objects as they are.
    /// </summary>
    public class EmpresaAseguradoRows : System.Collections.ArrayList
    {
        #region Un row.
        public EmpresaAseguradoRows()
        {
        }

        /// <summary>
        /// Accepts only the proxy EmpresaAseguradoDto type. A null item is stored and comes back as
        /// null from both the indexer and Arreglo.
        /// </summary>
        public int Agregar(wsBeldetorSyncSmartClient.EmpresaAseguradoDto item)
        {
            return base.Add(item);
        }

        /// <summary>
        /// Casting indexer with the same range and type rules as the other lists.
        /// </summary>
        public wsBeldetorSyncSmartClient.EmpresaAseguradoDto this[int index]
        {
            get
            {
                return (wsBeldetorSyncSmartClient.EmpresaAseguradoDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Builds an EmpresaAseguradoDto array of length Count in insertion order, with no
        /// serialization step.
        /// </summary>
        public wsBeldetorSyncSmartClient.EmpresaAseguradoDto[] Arreglo()
        {
            wsBeldetorSyncSmartClient.EmpresaAseguradoDto[] cadenaArreglo = new wsBeldetorSyncSmartClient.EmpresaAseguradoDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                cadenaArreglo[i] = this[i];
            }
            return cadenaArreglo;
        }
        #endregion

    }

    #endregion
}
