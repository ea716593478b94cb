/*
 * Extends tbl_Pca_OrdenCompra_DetalleDto with extra values read alongside a detail row: names, an
 * abbreviation, a surtido date range, minuta and group keys, a folio and a supplier object held as
 * tbl_Pca_CatProveedorDto. The copy constructor moves each inherited and added value through the
 * public setters, and ToString lists them all, pipe-terminated, after the base class text. No
 * member validates or derives a value; each property returns exactly what was last assigned.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    public class tbl_Pca_OrdenCompra_DetalleExtendedDto : tbl_Pca_OrdenCompra_DetalleDto
    {
        /// <summary>
        /// None of the added fields has an initializer, so a default instance holds null strings, 0
        /// keys and DateTime.MinValue dates.
        /// </summary>
        private String cnombreGrupoAlimenticio;

        public String cNombreGrupoAlimenticio
        {
            get { return this.cnombreGrupoAlimenticio; }
            set { this.cnombreGrupoAlimenticio = value; }
        }

        /// <summary>
        /// dFechaSurtidoInicio and dFechaSurtidoFin are stored independently, with no ordering
        /// enforced between them.
        /// </summary>
        private DateTime dfechaSurtidoInicio;

        public DateTime dFechaSurtidoInicio
        {
            get { return this.dfechaSurtidoInicio; }
            set { this.dfechaSurtidoInicio = value; }
        }

        private DateTime dfechaSurtidoFin;

        public DateTime dFechaSurtidoFin
        {
            get { return this.dfechaSurtidoFin; }
            set { this.dfechaSurtidoFin = value; }
        }

        private String cnombreIngrediente;

        public String cNombreIngrediente
        {
            get { return this.cnombreIngrediente; }
            set { this.cnombreIngrediente = value; }
        }

        private String cabreviaturaUnidadMedida;

        public String cAbreviaturaUnidadMedida
        {
            get { return this.cabreviaturaUnidadMedida; }
            set { this.cabreviaturaUnidadMedida = value; }
        }

        /// <summary>
        /// iCveMinutaDesarrollada and iNumeroMinuta are separate ints; the copy constructor and
        /// ToString treat them as independent values.
        /// </summary>
        private int icveMinutaDesarrollada;

        public int iCveMinutaDesarrollada
        {
            get { return this.icveMinutaDesarrollada; }
            set { this.icveMinutaDesarrollada = value; }
        }

        private int inumeroMinuta;

        public int iNumeroMinuta
        {
            get { return this.inumeroMinuta; }
            set { this.inumeroMinuta = value; }
        }

        private DateTime dfechaAplicacion;

        public DateTime dFechaAplicacion
        {
            get { return this.dfechaAplicacion; }
            set { this.dfechaAplicacion = value; }
        }

        private String cclaveCBA;

        public String cClaveCBA
        {
            get { return this.cclaveCBA; }
            set { this.cclaveCBA = value; }
        }

        private int icveCatGrupoAlimenticio;

        public int iCveCatGrupoAlimenticio
        {
            get { return this.icveCatGrupoAlimenticio; }
            set { this.icveCatGrupoAlimenticio = value; }
        }

        /// <summary>
        /// cFolioOrdenCompra is text while iCveOrdenCompra is an int key; the two are set
        /// separately and nothing here links them.
        /// </summary>
        private String cfolioOrdenCompra;

        public String cFolioOrdenCompra
        {
            get { return this.cfolioOrdenCompra; }
            set { this.cfolioOrdenCompra = value; }
        }

        /// <summary>
        /// Holds a reference to a supplier object that several instances may share, as the copy
        /// constructor shows.
        /// </summary>
        private tbl_Pca_CatProveedorDto proveedor;

        public tbl_Pca_CatProveedorDto Proveedor
        {
            get { return this.proveedor; }
            set { this.proveedor = value; }
        }

        /// <summary>
        /// Leaves every added value at its type default.
        /// </summary>
        public tbl_Pca_OrdenCompra_DetalleExtendedDto() { }

        /// <summary>
        /// Reads dto's properties, so dto must not be null; inherited values go through the base
        /// setters first, then the added ones.
        /// </summary>
        public tbl_Pca_OrdenCompra_DetalleExtendedDto(tbl_Pca_OrdenCompra_DetalleExtendedDto dto)
        { 
            this.iCveOrdenCompra = dto.iCveOrdenCompra;
            this.dFechaElaboracion = dto.dFechaElaboracion;
            this.dFechaSurtido = dto.dFechaSurtido;
            this.iCveOpcionSurtido = dto.iCveOpcionSurtido;
            this.bOrdenCerrada = dto.bOrdenCerrada;
            this.iCveOrdenCompra_Detalle = dto.iCveOrdenCompra_Detalle;
            this.iCveIngrediente = dto.iCveIngrediente;
            this.iCveCatIngredienteSustitucion = dto.iCveCatIngredienteSustitucion;
            this.iCveCatFrutas = dto.iCveCatFrutas;
            this.dFechaUtilizacionLunes = dto.dFechaUtilizacionLunes;
            this.dFechaUtilizacionMartes = dto.dFechaUtilizacionMartes;
            this.dFechaUtilizacionMiercoles = dto.dFechaUtilizacionMiercoles;
            this.dFechaUtilizacionJueves = dto.dFechaUtilizacionJueves;
            this.dFechaUtilizacionViernes = dto.dFechaUtilizacionViernes;
            this.dCantidadLunes = dto.dCantidadLunes;
            this.dCantidadMartes = dto.dCantidadMartes;
            this.dCantidadMiercoles = dto.dCantidadMiercoles;
            this.dCantidadJueves = dto.dCantidadJueves;
            this.dCantidadViernes = dto.dCantidadViernes;
            this.dCantidadTotal = dto.dCantidadTotal;
            this.dCantidadPresentacion = dto.dCantidadPresentacion;
            this.dCantidadSurtida = dto.dCantidadSurtida;
            this.dCantidadRecibida = dto.dCantidadRecibida;
            this.dCostoUnitario = dto.dCostoUnitario;
            this.dCostoTotal = dto.dCostoTotal;
            this.cObservaciones = dto.cObservaciones;
            // From here on the added values are copied; strings are immutable and dates are
            // values, so only Proveedor ends up shared.
            this.cNombreGrupoAlimenticio = dto.cNombreGrupoAlimenticio;
            this.dFechaSurtidoInicio = dto.dFechaSurtidoInicio;
            this.dFechaSurtidoFin = dto.dFechaSurtidoFin;
            this.cNombreIngrediente = dto.cNombreIngrediente;
            this.cAbreviaturaUnidadMedida = dto.cAbreviaturaUnidadMedida;
            this.iCveMinutaDesarrollada = dto.iCveMinutaDesarrollada;
            this.iNumeroMinuta = dto.iNumeroMinuta;
            this.dFechaAplicacion = dto.dFechaAplicacion;
            this.cClaveCBA = dto.cClaveCBA;
            this.iCveCatGrupoAlimenticio = dto.iCveCatGrupoAlimenticio;
            this.cFolioOrdenCompra = dto.cFolioOrdenCompra;
            // Copies the reference, so changes made to the supplier object through one instance
            // show through the other.
            this.Proveedor = dto.Proveedor;

        }
        /// <summary>
        /// Builds the text by repeated concatenation, one | after each value, so an empty
        /// cObservaciones still keeps its slot as an extra |.
        /// </summary>
        public override string ToString()
        {
            String lcCadena = "";

            lcCadena += base.ToString();
            // Inherited values are listed here explicitly, in the same order the copy constructor
            // copies them.
            lcCadena += this.iCveOrdenCompra + "|";
            // Dates format with the current culture, so the same row can render differently on
            // machines with different settings.
            lcCadena += this.dFechaElaboracion + "|";
            lcCadena += this.dFechaSurtido + "|";
            lcCadena += this.iCveOpcionSurtido + "|";
            lcCadena += this.bOrdenCerrada + "|";
            lcCadena += this.iCveOrdenCompra_Detalle + "|";
            lcCadena += this.iCveIngrediente + "|";
            lcCadena += this.iCveCatIngredienteSustitucion + "|";
            lcCadena += this.iCveCatFrutas + "|";
            lcCadena += this.dFechaUtilizacionLunes + "|";
            lcCadena += this.dFechaUtilizacionMartes + "|";
            lcCadena += this.dFechaUtilizacionMiercoles + "|";
            lcCadena += this.dFechaUtilizacionJueves + "|";
            lcCadena += this.dFechaUtilizacionViernes + "|";
            lcCadena += this.dCantidadLunes + "|";
            lcCadena += this.dCantidadMartes + "|";
            lcCadena += this.dCantidadMiercoles + "|";
            lcCadena += this.dCantidadJueves + "|";
            lcCadena += this.dCantidadViernes + "|";
            lcCadena += this.dCantidadTotal + "|";
            lcCadena += this.dCantidadPresentacion + "|";
            lcCadena += this.dCantidadSurtida + "|";
            lcCadena += this.dCantidadRecibida + "|";
            lcCadena += this.dCostoUnitario + "|";
            lcCadena += this.dCostoTotal + "|";
            lcCadena += this.cObservaciones + "|";
            lcCadena += this.cNombreGrupoAlimenticio + "|";
            lcCadena += this.dFechaSurtidoInicio + "|";
            lcCadena += this.dFechaSurtidoFin + "|";
            lcCadena += this.cNombreIngrediente + "|";
            lcCadena += this.cAbreviaturaUnidadMedida + "|";
            lcCadena += this.iCveMinutaDesarrollada + "|";
            lcCadena += this.iNumeroMinuta + "|";
            lcCadena += this.dFechaAplicacion + "|";
            lcCadena += this.cClaveCBA + "|";
            lcCadena += this.iCveCatGrupoAlimenticio + "|";
            lcCadena += this.cFolioOrdenCompra + "|";
            // A null Proveedor appends nothing before the final |; otherwise its own ToString
            // output is embedded, and any | inside it shifts the positions a reader splitting on |
            // would count.
            lcCadena += this.Proveedor + "|";

            return lcCadena;
        }
    }
}
