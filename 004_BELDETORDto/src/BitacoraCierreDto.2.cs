using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class BitacoraCierreDto:AbstractDto
    {
        #region Variables
        /// <summary>
        /// These fields are value types or start non-null: a new record has id 0, the creation time
        /// as closing date, an empty month and status false. StartNullDto is not overridden, so it
        /// changes nothing.
        /// </summary>
        private int iid = 0;
        private DateTime dfechacierre = DateTime.Now;
        private string smescierre = "";
        private bool bestatus;
        #endregion
        #region Constructores
        /// <summary>
        /// Constructor por default
        /// </summary>
        public  BitacoraCierreDto () { }

        /// <summary>
        /// Constructor que recibe la clase con todos los parametros
        /// </summary>
        /// <param name="iid">valor del consecutivo</param>
        /// <param name="dfechacierre">valor de la fecha de cierre</param>
        /// <param name="smescierre">valor del mes del cierre</param>
        /// <param name="bestatus">valor del estatus del mes (abierto o cerrado)</param>
        public BitacoraCierreDto (int iid, DateTime dfechacierre, string smescierre, bool bestatus)
        {
            // The parameters share the field names, so this. is what makes each line store into
            // the field instead of into the parameter.
            this.iid = iid;
            this.dfechacierre = dfechacierre;
            this.smescierre = smescierre;
            this.bestatus = bestatus;
        }

        /// <summary>
        /// Constructor que recibe un objeto BitacoraCierreDto
        /// </summary>
        /// <param name="dto">Un objeto del tipo BitacoraCierreDto</param>
        public BitacoraCierreDto(BitacoraCierreDto dto)
        {
            // Reads the source's private fields directly, which a class may do for other instances
            // of itself; the source must not be null.
            this.iid = dto.iid;
            this.dfechacierre = dto.dfechacierre;
            this.smescierre = dto.smescierre;
            this.bestatus = dto.bestatus;
        }
        #endregion

        #region DTO

        #region BitacoraCierreDto
        
        /// <summary>
        /// Propiedad entera para obtener o asignar el consecutivo
        /// </summary>
        public int iID
        {
            get { return iid; }
            set { iid = value; }
        }
        
        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha de cierre
        /// </summary>
        public DateTime dFechaCierre
        {
            get { return dfechacierre; }
            set { dfechacierre = value; }
        }
        
        /// <summary>
        /// Propiedad string para obtener o asignar el mes del cierre
        /// </summary>
        public string sMesCierre
        {
            get { return smescierre; }
            set { smescierre = value; }
        }
        
        /// <summary>
        /// Propiedad bool para obtener o asignar el estatus del cierre
        /// </summary>
        public bool bEstatus
        {
            get { return bestatus; }
            set { bestatus = value; }
        }
        #endregion
        #endregion

        /// <summary>
        /// Método que muestra toda la traza del objeto BitácoraCierreDto
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// iID|dFechaCierre|sMesCierre|bEstatus.</returns>
        public override string ToString()
        {
            string traza = "";
            traza += base.ToString();
            traza += iID.ToString() + "|";
            // Prints the full date and time in the current culture, unlike the short date used by
            // BitacoraCierreUnidadDto.
            traza += dFechaCierre.ToString() + "|";
            traza += sMesCierre + "|";
            traza += bEstatus.ToString() + "|";
            return traza;
        }
    }
}
