/*
 * Records one change of a registration date: a numeric id, a string key, the previous and new
 * registration dates, and the moment of the change. Instances are built with default values, from
 * five values, or by copying another instance. Properties expose each field, and ToString writes
 * all five after the AbstractDto text, each ending in a pipe.
 */
using System;

namespace BELDETOR.Dto
{
    public class HistorialFechaInscripcionDto : AbstractDto
    {
        
        #region Atributos
        /// <summary>
        /// The initializers give every instance a non-null string and three dates taken from the
        /// local clock. Each initializer reads DateTime.Now separately, so the three dates can
        /// differ by a few ticks.
        /// </summary>
        private int iid = 0;
        private string scurpNino = "";
        private DateTime dfechaInscripcionAnterior = System.DateTime.Now;
        private DateTime dfechaInscripcionNueva = System.DateTime.Now;
        private DateTime dfechaCambio = System.DateTime.Now;
        #endregion Atributos

        #region "Constructores"
        /// <summary>
        /// Runs after the field initializers and reads the clock again, so the stored dates are the
        /// later readings. Each assignment reads the clock on its own, so for example dfechaCambio
        /// can be a tick later than dfechaInscripcionAnterior.
        /// </summary>
        public HistorialFechaInscripcionDto()
        {
            iid = 0;
            scurpNino = "";
            dfechaInscripcionAnterior = System.DateTime.Now;
            dfechaInscripcionNueva = System.DateTime.Now;
            dfechaCambio = System.DateTime.Now;

        }


        /// <summary>
        /// Stores the five values exactly as given, with no comparison between the dates and no
        /// check of scurpNino.
        /// </summary>
        public HistorialFechaInscripcionDto(int iid, string scurpNino, DateTime dfechaInscripcionAnterior, 
            DateTime dfechaInscripcionNueva, DateTime dfechaCambio)
        {
            this.iid = iid;
            this.scurpNino = scurpNino;
            this.dfechaInscripcionAnterior = dfechaInscripcionAnterior;
            this.dfechaInscripcionNueva = dfechaInscripcionNueva;
            this.dfechaCambio = dfechaCambio;
        }

        /// <summary>
        /// Copies every field from dto. DateTime is a value type, so the copy's dates are
        /// independent of dto's. A null dto throws NullReferenceException.
        /// </summary>
        public HistorialFechaInscripcionDto(HistorialFechaInscripcionDto dto)
        {
            iid = dto.iid;
            scurpNino = dto.scurpNino;
            dfechaInscripcionAnterior = dto.dfechaInscripcionAnterior;
            dfechaInscripcionNueva = dto.dfechaInscripcionNueva;
            dfechaCambio = dto.dfechaCambio;
        }

        #endregion "Constructores"

        #region Propiedades

        public int iId
        {
            get { return this.iid; }
            set { this.iid = value;  }
        }

        public string sCURPNino
        {
            get{ return this.scurpNino;}
            set { this.scurpNino = value;}
        }

        public DateTime dFechaInscripcionAnterior
        {
            get { return this.dfechaInscripcionAnterior; }
            set { this.dfechaInscripcionAnterior = value;}
        }

        public DateTime dFechaInscripcionNueva
        {
            get { return this.dfechaInscripcionNueva; }
            set { this.dfechaInscripcionNueva = value;}
        }

        public DateTime dFechaCambio
        {
            get {return this.dfechaCambio;}
            set { this.dfechaCambio = value;    }
        }

        #endregion Propiedades


        /// <summary>
        /// int and DateTime values go through their parameterless ToString, so the date text
        /// follows the current culture and can change between machines. For example, id 7 renders
        /// as "7|" before the key.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iId.ToString() + "|";
            resul += this.sCURPNino + "|";
            resul += this.dFechaInscripcionAnterior.ToString() + "|";
            resul += this.dFechaInscripcionNueva.ToString() + "|";
            resul += this.dFechaCambio.ToString() + "|";
            return resul;
        }
    }
}
