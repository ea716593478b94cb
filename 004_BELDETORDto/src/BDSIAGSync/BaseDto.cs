using System;
using System.Data.SqlClient;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Binary serialization takes every field, so derived DTOs in this namespace also carry the
    /// attribute.
    /// </summary>
    [Serializable()]
    public class BaseDto
    {
        public BaseDto() { }

        private bool bejecutado = false;
        public bool bEjecutado
        {
            get { return this.bejecutado; }
            set { this.bejecutado = value; }
        }

        private string smensaje = "";
        public string sMensaje
        {
            get { return this.smensaje; }
            set { this.smensaje = value; }
        }

        /// <summary>
        /// object.ToString gives the full type name of the runtime type, with no separator after
        /// it. An unexecuted detail row starts
        /// "BELDETOR.Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDto" followed directly by "False|".
        /// </summary>
        public override string ToString()
        {
            string msg = "";
            msg += base.ToString();
            msg += this.bEjecutado.ToString() + "|";
            return msg;
        }

        /// <summary>
        /// Only bEjecutado is reset. Overrides in derived DTOs call this after clearing their own
        /// fields.
        /// </summary>
        public virtual void StartNullDto()
        {
            this.bEjecutado = false;
        }
    }
}
