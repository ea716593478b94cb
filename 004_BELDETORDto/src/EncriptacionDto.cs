/*
 * Groups three string values, exposed as sNombreLlaveSimetrica, sNombreLlaveAsimetrica and
 * sPassword, each starting as an empty string. There is only the parameterless constructor and no
 * ToString override, so the values are set one by one after creation.
 */
namespace BELDETOR.Dto
{
    public class EncriptacionDto : AbstractDto
    {
        private string snombrellavesimetrica = "";
        private string snombrellaveasimetrica = "";
        private string spassword = "";

        #region Constructors
        /// <summary>
        /// The fields keep their empty-string initializers. Nothing is checked when a setter later
        /// assigns null.
        /// </summary>
        public EncriptacionDto() { }
        #endregion Constructors

        #region Getter y Setter
        /// <summary>
        /// Get and Set sNombreLlaveSimetrica
        /// </summary>
        public string sNombreLlaveSimetrica
        {
            get { return this.snombrellavesimetrica; }
            set { this.snombrellavesimetrica = value; }
        }

        /// <summary>
        /// Get and Set sNombreLlaveAsimetrica
        /// </summary>
        public string sNombreLlaveAsimetrica
        {
            get { return this.snombrellaveasimetrica; }
            set { this.snombrellaveasimetrica = value; }
        }

        /// <summary>
        /// Get and Set sPassword
        /// </summary>
        public string sPassword
        {
            get { return this.spassword; }
            set { this.spassword = value; }
        }


        #endregion
    }
}
