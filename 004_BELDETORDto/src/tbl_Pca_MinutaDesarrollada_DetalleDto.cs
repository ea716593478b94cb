/*
 * Extends tbl_Pca_MinutaDesarrollada into a detail row with its own Int64 key, four location key
 * strings and a set of mostly nullable catalog links, ingredient quantities, attendee count,
 * scheduled hour text, report classification and cycle counter. The constructors set six values
 * declared on the base class through its properties and then the nineteen fields declared here.
 * ToString writes the base text, then those six inherited values and the nineteen detail values,
 * each closed by a pipe.
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_MinutaDesarrollada_DetalleDto : tbl_Pca_MinutaDesarrollada
    {
        /// <summary>
        /// The detail key is Int64, matching the Int64 argument the full constructor assigns to the
        /// inherited iCveMinutaDesarrollada.
        /// </summary>
        private Int64 _iCveMinutaDesarrollada_Detalle;
        /// <summary>
        /// Location keys are plain strings with no initializer, so they start as null.
        /// </summary>
        private string _cCveNumeroUnidad;
        private string _cCveDelegacion;
        private string _cCveEsquema;
        private string _cCveLocalidad;
        /// <summary>
        /// The only non-nullable Int32 among the detail links, so it defaults to 0 rather than
        /// null.
        /// </summary>
        private Int32 _iCveMenuPlatilloDesarrollado;
        /// <summary>
        /// From here on the links are nullable, so a detail row can leave them unset; they default
        /// to null.
        /// </summary>
        private Int32? _iCveIngrediente;
        private Int32? _iCveCatIngredienteSustitucion;
        private Int16? _iCveCatRegimenAlimenticio;
        private Int32? _iCveCatPlatillo;
        private Int32? _iCveHorarioAlimentacion;
        private Int16? _iCveCatTiempoAlimentacion;
        private Int32? _iCveMenu;
        /// <summary>
        /// Original and substituted quantities sit side by side as decimal?; null means no value
        /// was set, and ToString prints it as an empty slot.
        /// </summary>
        private decimal? _dCantidadIngredienteOriginal;
        private decimal? _dCantidadIngredienteSustituido;
        /// <summary>
        /// Defaults to null rather than 0; reading .Value while it is null throws
        /// InvalidOperationException, so arithmetic needs a HasValue check or GetValueOrDefault.
        /// </summary>
        private Int32? _iAsistentes;
        /// <summary>
        /// The scheduled hour is kept as text, so no format or range is checked here.
        /// </summary>
        private string _cHoraProgramada;
        private string _cClasificacionReporteMinuta;
        /// <summary>
        /// Nullable like the other counters, so an unset cycle count prints as an empty slot.
        /// </summary>
        private Int32? _iContadorCicloMinutas;

        public tbl_Pca_MinutaDesarrollada_DetalleDto() { }

        /// <summary>
        /// Copies first the six values declared on tbl_Pca_MinutaDesarrollada, then the nineteen
        /// detail fields, all through setters; nullable values keep their null state, and a null
        /// dto throws NullReferenceException.
        /// </summary>
        public tbl_Pca_MinutaDesarrollada_DetalleDto(tbl_Pca_MinutaDesarrollada_DetalleDto dto)
        {
            this.iCveMinutaDesarrollada = dto.iCveMinutaDesarrollada;
            this.iNumeroMinuta = dto.iNumeroMinuta;
            this.iCveConcentradoRaciones = dto.iCveConcentradoRaciones;
            this.dFechaElaboracion = dto.dFechaElaboracion;
            this.dFechaAplicacion = dto.dFechaAplicacion;
            this.bFrutaAsignada = dto.bFrutaAsignada;
            this.iCveMinutaDesarrollada_Detalle = dto.iCveMinutaDesarrollada_Detalle;
            this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
            this.cCveDelegacion = dto.cCveDelegacion;
            this.cCveEsquema = dto.cCveEsquema;
            this.cCveLocalidad = dto.cCveLocalidad;
            this.iCveMenuPlatilloDesarrollado = dto.iCveMenuPlatilloDesarrollado;
            this.iCveIngrediente = dto.iCveIngrediente;
            this.iCveCatIngredienteSustitucion = dto.iCveCatIngredienteSustitucion;
            this.iCveCatRegimenAlimenticio = dto.iCveCatRegimenAlimenticio;
            this.iCveCatPlatillo = dto.iCveCatPlatillo;
            this.iCveHorarioAlimentacion = dto.iCveHorarioAlimentacion;
            this.iCveCatTiempoAlimentacion = dto.iCveCatTiempoAlimentacion;
            this.iCveMenu = dto.iCveMenu;
            this.dCantidadIngredienteOriginal = dto.dCantidadIngredienteOriginal;
            this.dCantidadIngredienteSustituido = dto.dCantidadIngredienteSustituido;
            this.iAsistentes = dto.iAsistentes;
            this.cHoraProgramada = dto.cHoraProgramada;
            this.cClasificacionReporteMinuta = dto.cClasificacionReporteMinuta;
            this.iContadorCicloMinutas = dto.iContadorCicloMinutas;
        }

        /// <summary>
        /// Each nullable detail property receives a non-nullable argument here, so a row built this
        /// way holds no null in those slots; a row with an absent ingredient or menu can start from
        /// the parameterless constructor and leave those properties unset.
        /// </summary>
        public tbl_Pca_MinutaDesarrollada_DetalleDto(Int64 iCveMinutaDesarrollada, Int32 iNumeroMinuta, Int32 iCveConcentradoRaciones, DateTime dFechaElaboracion, DateTime dFechaAplicacion
            , bool bFrutaAsignada, Int64 iCveMinutaDesarrollada_Detalle, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, Int32 iCveMenuPlatilloDesarrollado, Int32 iCveIngrediente
            , Int32 iCveCatIngredienteSustitucion, Int16 iCveCatRegimenAlimenticio, Int32 iCveCatPlatillo, Int32 iCveHorarioAlimentacion, Int16 iCveCatTiempoAlimentacion, Int32 iCveMenu, decimal dCantidadIngredienteOriginal
            , decimal dCantidadIngredienteSustituido, Int32 iAsistentes, string cHoraProgramada, string cClasificacionReporteMinuta, Int32 iContadorCicloMinutas)
        {
            // These six properties are declared on tbl_Pca_MinutaDesarrollada; the assignments
            // after them fill this class's own fields.
            this.iCveMinutaDesarrollada = iCveMinutaDesarrollada;
            this.iNumeroMinuta = iNumeroMinuta;
            this.iCveConcentradoRaciones = iCveConcentradoRaciones;
            this.dFechaElaboracion = dFechaElaboracion;
            this.dFechaAplicacion = dFechaAplicacion;
            this.bFrutaAsignada = bFrutaAsignada;
            this.iCveMinutaDesarrollada_Detalle = iCveMinutaDesarrollada_Detalle;
            this.cCveNumeroUnidad = CveNumeroUnidad;
            this.cCveDelegacion = CveDelegacion;
            this.cCveEsquema = CveEsquema;
            this.cCveLocalidad = CveLocalidad;
            this.iCveMenuPlatilloDesarrollado = iCveMenuPlatilloDesarrollado;
            // The Int32 argument converts implicitly to Int32?, as do the Int16 and decimal
            // arguments below, giving values whose HasValue is true.
            this.iCveIngrediente = iCveIngrediente;
            this.iCveCatIngredienteSustitucion = iCveCatIngredienteSustitucion;
            this.iCveCatRegimenAlimenticio = iCveCatRegimenAlimenticio;
            this.iCveCatPlatillo = iCveCatPlatillo;
            this.iCveHorarioAlimentacion = iCveHorarioAlimentacion;
            this.iCveCatTiempoAlimentacion = iCveCatTiempoAlimentacion;
            this.iCveMenu = iCveMenu;
            this.dCantidadIngredienteOriginal = dCantidadIngredienteOriginal;
            this.dCantidadIngredienteSustituido = dCantidadIngredienteSustituido;
            this.iAsistentes = iAsistentes;
            this.cHoraProgramada = cHoraProgramada;
            this.cClasificacionReporteMinuta = cClasificacionReporteMinuta;
            this.iContadorCicloMinutas = iContadorCicloMinutas;
        }

        public Int64 iCveMinutaDesarrollada_Detalle
        {
            get { return _iCveMinutaDesarrollada_Detalle; }
            set { _iCveMinutaDesarrollada_Detalle = value; }
        }

        public string cCveNumeroUnidad
        {
            get { return _cCveNumeroUnidad; }
            set { _cCveNumeroUnidad = value; }
        }


        public string cCveDelegacion
        {
            get { return _cCveDelegacion; }
            set { _cCveDelegacion = value; }
        }


        public string cCveEsquema
        {
            get { return _cCveEsquema; }
            set { _cCveEsquema = value; }
        }


        public string cCveLocalidad
        {
            get { return _cCveLocalidad; }
            set { _cCveLocalidad = value; }
        }


        public Int32 iCveMenuPlatilloDesarrollado
        {
            get { return _iCveMenuPlatilloDesarrollado; }
            set { _iCveMenuPlatilloDesarrollado = value; }
        }


        public Int32? iCveIngrediente
        {
            get { return _iCveIngrediente; }
            set { _iCveIngrediente = value; }
        }


        public Int32? iCveCatIngredienteSustitucion
        {
            get { return _iCveCatIngredienteSustitucion; }
            set { _iCveCatIngredienteSustitucion = value; }
        }


        public Int16? iCveCatRegimenAlimenticio
        {
            get { return _iCveCatRegimenAlimenticio; }
            set { _iCveCatRegimenAlimenticio = value; }
        }


        public Int32? iCveCatPlatillo
        {
            get { return _iCveCatPlatillo; }
            set { _iCveCatPlatillo = value; }
        }


        public Int32? iCveHorarioAlimentacion
        {
            get { return _iCveHorarioAlimentacion; }
            set { _iCveHorarioAlimentacion = value; }
        }


        public Int16? iCveCatTiempoAlimentacion
        {
            get { return _iCveCatTiempoAlimentacion; }
            set { _iCveCatTiempoAlimentacion = value; }
        }


        public Int32? iCveMenu
        {
            get { return _iCveMenu; }
            set { _iCveMenu = value; }
        }


        public decimal? dCantidadIngredienteOriginal
        {
            get { return _dCantidadIngredienteOriginal; }
            set { _dCantidadIngredienteOriginal = value; }
        }


        public decimal? dCantidadIngredienteSustituido
        {
            get { return _dCantidadIngredienteSustituido; }
            set { _dCantidadIngredienteSustituido = value; }
        }

        public Int32? iAsistentes
        {
            get { return _iAsistentes; }
            set { _iAsistentes = value; }
        }

        public string cHoraProgramada
        {
            get { return _cHoraProgramada; }
            set { _cHoraProgramada = value; }
        }


        public string cClasificacionReporteMinuta
        {
            get { return _cClasificacionReporteMinuta; }
            set { _cClasificacionReporteMinuta = value; }
        }


        public Int32? iContadorCicloMinutas
        {
            get { return _iContadorCicloMinutas; }
            set { _iContadorCicloMinutas = value; }
        }


        /// <summary>
        /// The output has twenty-five pipe-closed slots after the base text. Example:
        /// iCveMenuPlatilloDesarrollado 10, iCveIngrediente null and iCveCatIngredienteSustitucion
        /// 4 produce "10||4|" in that stretch; dates and decimals use the current culture's
        /// formatting.
        /// </summary>
        public override String ToString()
        {
            String result = "";
            result = result + base.ToString();
            // The six inherited values are read through the base properties and written after
            // whatever base.ToString() returned.
            result = result + iCveMinutaDesarrollada + "|";
            result = result + iNumeroMinuta + "|";
            result = result + iCveConcentradoRaciones + "|";
            result = result + dFechaElaboracion + "|";
            result = result + dFechaAplicacion + "|";
            result = result + bFrutaAsignada + "|";
            result = result + iCveMinutaDesarrollada_Detalle + "|";
            result = result + cCveNumeroUnidad + "|";
            result = result + cCveDelegacion + "|";
            result = result + cCveEsquema + "|";
            result = result + cCveLocalidad + "|";
            result = result + iCveMenuPlatilloDesarrollado + "|";
            result = result + iCveIngrediente + "|";
            result = result + iCveCatIngredienteSustitucion + "|";
            result = result + iCveCatRegimenAlimenticio + "|";
            result = result + iCveCatPlatillo + "|";
            result = result + iCveHorarioAlimentacion + "|";
            result = result + iCveCatTiempoAlimentacion + "|";
            result = result + iCveMenu + "|";
            result = result + dCantidadIngredienteOriginal + "|";
            result = result + dCantidadIngredienteSustituido + "|";
            result = result + iAsistentes + "|";
            result = result + cHoraProgramada + "|";
            result = result + cClasificacionReporteMinuta + "|";
            result = result + iContadorCicloMinutas + "|";
            return result;
        }
    }
}
