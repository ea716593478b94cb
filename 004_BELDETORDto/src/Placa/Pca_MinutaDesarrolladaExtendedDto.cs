/*
 * Extends the minuta record with alert values, a pivot date, substitution and planning values, an
 * exchange status and a linked rations object, and appends four of these to the base text.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    public class Pca_MinutaDesarrolladaExtendedDto : tbl_Pca_MinutaDesarrollada
    {
        /// <summary>
        /// No initializers here, so default instances hold 0, null strings, false and
        /// DateTime.MinValue.
        /// </summary>
        private int imuestraAlerta;

        public int iMuestraAlerta
        {
            get { return imuestraAlerta; }
            set { this.imuestraAlerta = value; }
        }

        /// <summary>
        /// Alert dates are kept as text, not DateTime, and pass into ToString unchanged.
        /// </summary>
        private String cfechaInicioAlerta;

        public String cFechaInicioAlerta
        {
            get { return this.cfechaInicioAlerta; }
            set { this.cfechaInicioAlerta = value; }
        }

        private String cfechaFinAlerta;

        public String cFechaFinAlerta
        {
            get { return this.cfechaFinAlerta; }
            set { this.cfechaFinAlerta = value; }
        }

        private DateTime dfechaPivoteMinutas;

        public DateTime dFechaPivoteMinutas
        {
            get { return dfechaPivoteMinutas; }
            set { this.dfechaPivoteMinutas = value; }
        }


        private int iestadoSustitucion;

        public int iEstadoSustitucion
        {
            get { return iestadoSustitucion; }
            set { this.iestadoSustitucion = value; }
        }


        private Boolean bplaneado;

        public Boolean bPlaneado
        {
            get { return bplaneado; }
            set { this.bplaneado = value; }
        }

        public Int16 iEstatusIntercambio { get; set; }

        public Pca_ConcentradoRacionesDto Pca_ConcentradoRacionesDto { get; set; }


        /// <summary>
        /// Only iMuestraAlerta, the two alert date strings and the pivot date are written; the
        /// substitution state, planning flag, exchange status and rations object do not appear.
        /// </summary>
        public override string ToString()
        {
            String lcCadena = "";
            lcCadena += base.ToString();

            lcCadena += iMuestraAlerta + "|";
            lcCadena += cFechaInicioAlerta + "|";
            lcCadena += cFechaFinAlerta + "|";
            lcCadena += dFechaPivoteMinutas + "|";
            return lcCadena;
        }

    }
}
