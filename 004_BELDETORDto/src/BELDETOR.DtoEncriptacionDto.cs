namespace BELDETOR.Dto
{
    /// <summary>
    /// Holds the names of a symmetric and an asymmetric key plus a password; it has only the
    /// default constructor, no copy constructor.
    /// </summary>
    public class EncriptacionDto : AbstractDto
    {

        #region Variables privadas correspondientes a los campos de la tabla firmadissa de BD
        private string snombrellavesimetrica = "";
        private string snombrellaveasimetrica = "";
        /// <summary>
        /// Kept in memory as a plain string; this class offers no ToString override that would
        /// print it.
        /// </summary>
        private string spassword = "";
        #endregion

        #region Constructores
        public EncriptacionDto()
        {
        }

        #endregion

        #region Propiedades

       /// <summary>
       /// Propiedad  encargada de obtener y asignar el nombre de la llave simetrica
       /// </summary>
        public string sNombreLlaveSimetrica
        {
            get { return this.snombrellavesimetrica; }
            set { this.snombrellavesimetrica = value; }
        }

        /// <summary>
        /// Propiedad que obtine y asigna el nombre de las llaves asimetricas
        /// </summary>
        public string sNombreLlaveAsimetrica
        {
            get { return this.snombrellaveasimetrica; }
            set { this.snombrellaveasimetrica = value; }
        }

        /// <summary>
        /// Propiedad  encargada de obtener y asignar el nombre de la password
        /// </summary>
        public string sPassword
        {
            get { return this.spassword; }
            set { this.spassword = value; }
        }
        #endregion

    }
}
