/*
 * Adds a room description and a child's name to Pca_NinoTipoLacteoDto, both starting as empty
 * strings. The copy constructor does not chain to a base copy constructor, so only these two
 * strings come from the source. ToString appends both after the base text, each followed by '|'.
 * StartNullDto nulls both before calling the base version.
 */
using System;



namespace BELDETOR.Dto.Placa
{
    public class Pca_NinoTipoLacteoExtendedDto : Pca_NinoTipoLacteoDto
    {
        #region Attributes
        private string sdescSala = "";
        private string snombreNino = "";
        #endregion
        #region Default constructor
        public Pca_NinoTipoLacteoExtendedDto() { }
        public Pca_NinoTipoLacteoExtendedDto(Pca_NinoTipoLacteoExtendedDto dto)
        {
            this.sdescSala = dto.sdescSala;
            this.snombreNino = dto.snombreNino;
        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
        public String sDescSala
        {
            get { return sdescSala; }
            set { sdescSala = value; }
        }
        public String sNombreNino
        {
            get { return snombreNino; }
            set { snombreNino = value; }
        }

        #endregion
        #region Methods override Object

        #region toString()
        /// <summary>
        /// After StartNullDto the part added here reads "||", because null strings concatenate as
        /// empty.
        /// </summary>
        public override String ToString()
        {
            string temp = "";
            temp += base.ToString();
            temp += this.sDescSala + "|";
            temp += this.sNombreNino + "|";
            return temp;
        }
        #endregion
        #endregion
        #region Method to declare Object test null
        public override void StartNullDto()
        {
            this.sDescSala = null;
            this.sNombreNino = null;
            base.StartNullDto();
        }
        #endregion
    }
}
