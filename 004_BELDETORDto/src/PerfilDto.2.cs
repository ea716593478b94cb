/*
 * Holds a string identifier, a description and a short number in get/set properties, with empty,
 * full and copying constructors. ToString appends id|description|number| to the base class text.
 */
namespace BELDETOR.Dto
{
    public class PerfilDto : AbstractDto
    {
        #region [ATRIBUTOS]
        string soidPerfil = "";
        string sdescripcion = "";
        /// <summary>
        /// Stored as a short, so only values from -32768 to 32767 fit. It starts at 0.
        /// </summary>
        short siisPermanente = 0;
        #endregion

        #region [CONSTRUCTOR]
        public PerfilDto()
        {
        }
        public PerfilDto(string soidPerfil, string sdescripcion, short siisPermanente)
        {
            this.soidPerfil = soidPerfil;
            this.sdescripcion = sdescripcion;
            this.siisPermanente = siisPermanente;
        }
        public PerfilDto(PerfilDto dto)
        {
            this.soidPerfil = dto.soidPerfil;
            this.sdescripcion = dto.sdescripcion;
            this.siisPermanente = dto.siisPermanente;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        public string sOIDPerfil { get { return soidPerfil; } set { soidPerfil = value; } }
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }
        public short siIsPermanente { get { return siisPermanente; } set { siisPermanente = value; } }
        #endregion

        /// <summary>
        /// Identifier "P", description "D" and 1 give the base text plus P|D|1|. Null strings add
        /// only their pipes.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();
            
            lineText += sOIDPerfil + "|";
            lineText += sDescripcion + "|";
            lineText += siIsPermanente.ToString() + "|";
            
            return lineText;
        }

    }
}
