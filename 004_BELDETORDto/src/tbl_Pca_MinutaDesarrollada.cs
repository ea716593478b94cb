/*
 * Maps one developed-menu record as a set of plain properties, each backed by a field with the
 * suffix Prop. The record holds a long key, four location strings, nullable integer and date
 * values, a nullable fruit flag and a nullable purchase-order key. The class has three ways to
 * build an instance: an empty constructor, a copy constructor and a full constructor. ToString
 * lists every property, pipe-delimited, after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    using System;
    
    public class tbl_Pca_MinutaDesarrollada : AbstractDto
    {
        #region Propiedades

        /// <summary>
        /// None of these fields has an initializer. An empty instance therefore has key 0, null
        /// strings and null for every nullable value.
        /// </summary>
        private Int64 iCveMinutaDesarrolladaProp;
        public Int64 iCveMinutaDesarrollada { get { return this.iCveMinutaDesarrolladaProp; } set { this.iCveMinutaDesarrolladaProp = value; } }

        private System.String cCveNumeroUnidadProp;
        public System.String cCveNumeroUnidad { get { return this.cCveNumeroUnidadProp; } set { this.cCveNumeroUnidadProp = value; } }

        private System.String cCveDelegacionProp;
        public System.String cCveDelegacion { get { return this.cCveDelegacionProp; } set { this.cCveDelegacionProp = value; } }

        private System.String cCveEsquemaProp;
        public System.String cCveEsquema { get { return this.cCveEsquemaProp; } set { this.cCveEsquemaProp = value; } }

        private System.String cCveLocalidadProp;
        public System.String cCveLocalidad { get { return this.cCveLocalidadProp; } set { this.cCveLocalidadProp = value; } }

        /// <summary>
        /// The minute number, the ration summary key, both dates, the fruit flag and the order key
        /// are nullable. They stay null unless they are set through a property, the copy
        /// constructor or the full constructor.
        /// </summary>
        private System.Nullable<int> iNumeroMinutaProp;
        public System.Nullable<int> iNumeroMinuta { get { return this.iNumeroMinutaProp; } set { this.iNumeroMinutaProp = value; } }

        private System.Nullable<int> iCveConcentradoRacionesProp;
        public System.Nullable<int> iCveConcentradoRaciones { get { return this.iCveConcentradoRacionesProp; } set { this.iCveConcentradoRacionesProp = value; } }

        private System.Nullable<System.DateTime> dFechaElaboracionProp;
        public System.Nullable<System.DateTime> dFechaElaboracion { get { return this.dFechaElaboracionProp; } set { this.dFechaElaboracionProp = value; } }

        private System.Nullable<System.DateTime> dFechaAplicacionProp;
        public System.Nullable<System.DateTime> dFechaAplicacion { get { return this.dFechaAplicacionProp; } set { this.dFechaAplicacionProp = value; } }

        private Nullable<Boolean> bFrutaAsignadaProp;
        public Nullable<Boolean> bFrutaAsignada
        {
            get { return this.bFrutaAsignadaProp; }
            set { this.bFrutaAsignadaProp = value; }
        }

        private Nullable<int> iCveOrdenCompraProp;
        public Nullable<int> iCveOrdenCompra
        {
            get { return this.iCveOrdenCompraProp; }
            set { this.iCveOrdenCompraProp = value; }
        }
        
        #endregion

        public tbl_Pca_MinutaDesarrollada()
        { }

        /// <summary>
        /// Copies the eleven values through the properties. Strings are reference copies and the
        /// nullable values are copied as values. The implicit parameterless base constructor runs,
        /// so no base state is copied.
        /// </summary>
        public tbl_Pca_MinutaDesarrollada(tbl_Pca_MinutaDesarrollada dto)
        {
            this.iCveMinutaDesarrollada = dto.iCveMinutaDesarrollada;
            this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
            this.cCveDelegacion = dto.cCveDelegacion;
            this.cCveEsquema = dto.cCveEsquema;
            this.cCveLocalidad = dto.cCveLocalidad;
            this.iNumeroMinuta = dto.iNumeroMinuta;
            this.iCveConcentradoRaciones = dto.iCveConcentradoRaciones;
            this.dFechaElaboracion = dto.dFechaElaboracion;
            this.dFechaAplicacion = dto.dFechaAplicacion;
            this.bFrutaAsignada = dto.bFrutaAsignada;
            this.iCveOrdenCompra = dto.iCveOrdenCompra;
        }

        /// <summary>
        /// The parameters are non-nullable Int32, DateTime and Boolean. They convert implicitly to
        /// the nullable properties, so an object built here has no null numbers, dates or flag,
        /// although the four strings can still be null. The parameters named without the c prefix
        /// go to the c-prefixed properties.
        /// </summary>
        public tbl_Pca_MinutaDesarrollada(
            Int64 iCveMinutaDesarrollada, 
            String CveNumeroUnidad,
            String CveDelegacion,
            String CveEsquema,
            String CveLocalidad,
            Int32 iNumeroMinuta,
            Int32 iCveConcentradoRaciones,
            DateTime dFechaElaboracion,
            DateTime dFechaAplicacion,
            Boolean bFrutaAsignada,
            Int32 iCveOrdenCompra
            )
        {
            this.iCveMinutaDesarrollada  = iCveMinutaDesarrollada;
            this.cCveNumeroUnidad = CveNumeroUnidad;
            this.cCveDelegacion = CveDelegacion;
            this.cCveEsquema = CveEsquema;
            this.cCveLocalidad = CveLocalidad;
            this.iNumeroMinuta = iNumeroMinuta;
            this.iCveConcentradoRaciones = iCveConcentradoRaciones;
            this.dFechaElaboracion = dFechaElaboracion;
            this.dFechaAplicacion = dFechaAplicacion;
            this.bFrutaAsignada = bFrutaAsignada;
            this.iCveOrdenCompra = iCveOrdenCompra;
        }



        /// <summary>
        /// Fields appear in declaration order, each followed by a pipe. Null strings and null
        /// nullable values give empty segments, so key 5 with every other value unset yields the
        /// base text followed by 5 and ten pipes.
        /// </summary>
        public override String ToString()
        {
            String dtoString = "";
            dtoString += base.ToString();
            dtoString += iCveMinutaDesarrollada + "|";
            dtoString += cCveNumeroUnidad + "|";
            dtoString += cCveDelegacion + "|";
            dtoString += cCveEsquema + "|";
            dtoString += cCveLocalidad + "|";
            dtoString += iNumeroMinuta + "|";
            dtoString += iCveConcentradoRaciones + "|";
            dtoString += dFechaElaboracion + "|";
            dtoString += dFechaAplicacion + "|";
            dtoString += bFrutaAsignada + "|";
            dtoString += iCveOrdenCompra + "|";

            return dtoString;
        }
    }
}
