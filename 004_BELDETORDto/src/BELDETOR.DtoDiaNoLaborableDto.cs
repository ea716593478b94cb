/*
 * Carries one non-working-day record: an integer clave, a description, a programmed date, a
 * removal date and an active flag. Each value is stored in a private field behind a plain
 * property. The parameter and copy constructors assign every value through those properties.
 * ToString flattens the record into a pipe-delimited line appended to the base class's text.
 */
using System;

namespace BELDETOR.Dto
{
    public class DiaNoLaborableDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla diasnolaborables de BD
        private int icveDiaNoLaborable = 0;
        private string sdescripcion = "";
        /// <summary>
        /// Both date fields read DateTime.Now when the object is built, so a default-constructed
        /// instance carries its creation moment rather than DateTime.MinValue; the two initializers
        /// run one after the other and can differ by a few ticks.
        /// </summary>
        private DateTime dfechaProgramada = DateTime.Now;
        private DateTime dfechaEliminacion = DateTime.Now;
        /// <summary>
        /// Defaults to false, so a new instance counts as inactive until the flag is set.
        /// </summary>
        private bool bactivo = false;
        #endregion

        #region Constructores
        public DiaNoLaborableDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="icveDiaNoLaborable">Clave del día no laborable</param>
        /// <param name="sdescripcion">Descripción</param>
        /// <param name="dfechaProgramada">Fecha programada</param>
        /// <param name="dfechaEliminacion">Fecha de eliminación</param>
        /// <param name="bactivo">Indicador de activo</param>
        public DiaNoLaborableDto(int icveDiaNoLaborable, string sdescripcion, DateTime dfechaProgramada, DateTime dfechaEliminacion, bool bactivo)
        {
            this.iCveDiaNoLaborable = icveDiaNoLaborable;
            this.sDescripcion = sdescripcion;
            this.dFechaProgramada = dfechaProgramada;
            this.dFechaEliminacion = dfechaEliminacion;
            this.bActivo = bactivo;
        }

        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto DiaNoLaborableDto a clonar</param>
        public DiaNoLaborableDto(DiaNoLaborableDto dto)
        {
            // Every member is an int, string, DateTime or bool, so the copy shares nothing that
            // can be changed in place with the source; a null dto throws NullReferenceException.
            this.iCveDiaNoLaborable = dto.iCveDiaNoLaborable;
            this.sDescripcion = dto.sDescripcion;
            this.dFechaProgramada = dto.dFechaProgramada;
            this.dFechaEliminacion = dto.dFechaEliminacion;
            this.bActivo = dto.bActivo;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Clave del día no laborable
        /// </summary>
        public int iCveDiaNoLaborable
        {
            get { return this.icveDiaNoLaborable; }
            set { this.icveDiaNoLaborable = value; }
        }

        /// <summary>
        /// Descripción
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Fecha Programada
        /// </summary>
        public DateTime dFechaProgramada
        {
            get { return this.dfechaProgramada; }
            set { this.dfechaProgramada = value; }
        }

        /// <summary>
        /// Fecha en que se puede eliminar
        /// </summary>
        public DateTime dFechaEliminacion
        {
            get { return this.dfechaEliminacion; }
            set { this.dfechaEliminacion = value; }
        }

        /// <summary>
        /// Indicador de activo
        /// </summary>
        public bool bActivo
        {
            get { return this.bactivo; }
            set { this.bactivo = value; }
        }

        public override string ToString()
        {
            // Starts with base.ToString(), then appends each value followed by a pipe, so clave 5,
            // description "Feriado", two dates and true give the base text plus
            // "5|Feriado|<date>|<date>|True|". ToShortDateString follows the current culture, so
            // the date segments vary with regional settings.
            string strInfo = string.Empty;
            strInfo += base.ToString();
            strInfo += this.iCveDiaNoLaborable.ToString()  + "|";
            strInfo += this.sDescripcion  + "|";
            strInfo += this.dFechaProgramada.ToShortDateString() + "|";
            strInfo += this.dFechaEliminacion.ToShortDateString() + "|";
            strInfo += this.bActivo.ToString() + "|";

            return strInfo;
        }

        #endregion
    }
}
