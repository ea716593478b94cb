/*
 * Carries one attendance-list row for a child, with twenty fields: identity, room and shift,
 * attendance type, dates, insured flag, location keys, entry and exit times, removal date and a
 * child factor. The only constructor is the parameterless one, so every value is set afterwards
 * through its property, none of which validates. ToString writes nineteen of the values,
 * pipe-terminated, after the base class text.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
    public class ListaAsistenciaDto: AbstractDto
    {
        /// <summary>
        /// No initializer, so the factor starts at 0m.
        /// </summary>
        private decimal ffactorNino;
        private string scveNumeroSala = "";
        private string scveTurno = "";
        private string stipoAsistencia = "";
        private string scURPNino = "";
        /// <summary>
        /// Every DateTime field, including dbaja, starts at the moment of construction, so a fresh
        /// row already shows dates even if the source had none.
        /// </summary>
        private DateTime dfechaNacimiento = DateTime.Now;
        private DateTime dfechaInscripcion = DateTime.Now;
        private DateTime dfechaAsistencia = DateTime.Now;
        private string snombre = "";
        private DateTime dfecha = DateTime.Now;
        private bool besAseguradoDRARONO = false;
        private string ssalaAnterior = "";
        private string snss = "";
        private string scveNumeroUnidad = "";
        private string scveDelegacion = "";
        private string scveEsquema = "";
        private string scveLocalidad = "";
        /// <summary>
        /// Entry and exit times are stored as free text, with no parsing or format check.
        /// </summary>
        private string shoraentrada = "";
        private string shorasalida = "";
        private DateTime dbaja = DateTime.Now;

        /// <summary>
        /// Only this constructor exists, and there is no copy constructor, so duplicating a row
        /// means assigning each property.
        /// </summary>
        public ListaAsistenciaDto() : base()
        {
        }

        #region Propiedades

        public string sCveNumeroSala
        {
            get
            {
                return this.scveNumeroSala;
            }
            set
            {
                this.scveNumeroSala = value;
            }
        }

        public string sCveTurno
        {
            get
            {
                return this.scveTurno;
            }
            set
            {
                this.scveTurno = value;
            }
        }

        public string sTipoAsistencia
        {
            get
            {
                return this.stipoAsistencia;
            }
            set
            {
                this.stipoAsistencia = value;
            }
        }

        public string sCURPNino
        {
            get
            {
                return this.scURPNino;
            }
            set
            {
                this.scURPNino = value;
            }
        }

        public DateTime dFechaNacimiento
        {
            get
            {
                return this.dfechaNacimiento;
            }
            set
            {
                this.dfechaNacimiento = value;
            }
        }

        public DateTime dFechaInscripcion
        {
            get
            {
                return this.dfechaInscripcion;
            }
            set
            {
                this.dfechaInscripcion = value;
            }
        }

        public DateTime dFechaAsistencia
        {
            get
            {
                return this.dfechaAsistencia;
            }
            set
            {
                this.dfechaAsistencia = value;
            }
        }

        public DateTime dFecha
        {
            get
            {
                return this.dfecha;
            }
            set
            {
                this.dfecha = value;
            }
        }

        public bool bEsAseguradoDRARONO
        {
            get
            {
                return this.besAseguradoDRARONO;
            }
            set
            {
                this.besAseguradoDRARONO = value;
            }
        }

        public string sNombre
        {
            get
            {
                return this.snombre;
            }
            set
            {
                this.snombre = value;
            }
        }

        public string sSalaAnterior
        {
            get
            {
                return this.ssalaAnterior;
            }
            set
            {
                this.ssalaAnterior = value;
            }
        }

        public string sNSS
        {
            get
            {
                return this.snss;
            }
            set
            {
                this.snss = value;
            }
        }

        public string sCveNumeroUnidad
        {
            get
            {
                return this.scveNumeroUnidad;
            }
            set
            {
                this.scveNumeroUnidad = value;
            }
        }

        public string sCveDelegacion
        {
            get
            {
                return this.scveDelegacion;
            }
            set
            {
                this.scveDelegacion = value;
            }
        }

        public string sCveEsquema
        {
            get
            {
                return this.scveEsquema;
            }
            set
            {
                this.scveEsquema = value;
            }
        }

        public string sCveLocalidad
        {
            get
            {
                return this.scveLocalidad;
            }
            set
            {
                this.scveLocalidad = value;
            }
        }

        public string sHoraEntrada
        {
            get
            {
                return this.shoraentrada;
            }
            set
            {
                this.shoraentrada = value;
            }
        }

        public string sHoraSalida
        {
            get
            {
                return this.shorasalida;
            }
            set
            {
                this.shorasalida = value;
            }
        }

        public DateTime dBaja
        {
            get
            {
                return this.dbaja;
            }
            set
            {
                this.dbaja = value;
            }
        }

        public decimal fFactorNino
        {
            get
            {
                return this.ffactorNino;
            }
            set
            {
                this.ffactorNino = value;
            }
        }
        
#endregion

        #region To String

        /// <summary>
        /// Dates are cut to their short date form, so their time parts never appear in the output.
        /// The decimal factor and booleans use the current culture.
        /// </summary>
        public override string ToString()
        {
            String representacion = "";
            // Unlike the sibling DTOs, this adds a pipe right after the base text, so the first
            // field is separated from it.
            representacion = representacion + base.ToString() + "|";
            
            
            representacion = representacion + this.sCveNumeroSala + "|";
            
            representacion = representacion + this.sCveTurno + "|";
            
            representacion = representacion + this.sTipoAsistencia + "|";
            
            representacion = representacion + this.sCURPNino + "|";
            
            // ToShortDateString uses the current culture's short date pattern, so the text varies
            // with regional settings.
            representacion = representacion + this.dFechaNacimiento.ToShortDateString() + "|";
            
            // dFecha is written before dFechaAsistencia, which is not the field declaration order.
            // dFechaInscripcion is never written, so parsers must follow this exact sequence.
            representacion = representacion + this.dFecha.ToShortDateString() + "|";
            
            representacion = representacion + this.dFechaAsistencia.ToShortDateString() + "|";
            
            representacion = representacion + this.bEsAseguradoDRARONO.ToString() + "|";
            
            representacion = representacion + this.sNombre + "|";
            
            representacion = representacion + this.sSalaAnterior + "|";
            
            representacion = representacion + this.sNSS + "|";
            
            representacion = representacion + this.sCveNumeroUnidad + "|";
            
            representacion = representacion + this.sCveDelegacion + "|";
            
            representacion = representacion + this.sCveEsquema + "|";
            
            representacion = representacion + this.sCveLocalidad + "|";
            
            representacion = representacion + this.sHoraEntrada + "|";
            
            representacion = representacion + this.sHoraSalida + "|";
            
            representacion = representacion + this.dBaja.ToShortDateString() + "|";

            // The factor is last, followed by a trailing pipe. Its decimal separator depends on
            // the current culture.
            representacion = representacion + this.fFactorNino.ToString() + "|";

            return representacion;
        }
        #endregion

    }
}
