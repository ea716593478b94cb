/*
 * Adds a nullable classification key and description to CategoriasDto, and chains copying, text
 * output and reset to the base class.
 */
using System;

namespace BELDETOR.Dto.Personal
{
    public class CategoriasExtendedDto : CategoriasDto
    {
        private short? sicveClasificacion = 0;
        private string sdescClasificacion = "";

        public CategoriasExtendedDto()
        {
        }

        public CategoriasExtendedDto(CategoriasExtendedDto dto):base(dto)
        {
            this.sicveClasificacion = dto.sicveClasificacion;
            this.sdescClasificacion = dto.sdescClasificacion;
        }

        //*******************get and sets

        public short? siCveClasificacion
        {
            get { return sicveClasificacion; }
            set { this.sicveClasificacion = value; }
        }
        public string sDescClasificacion
        {
            get { return sdescClasificacion; }
            set { this.sdescClasificacion = value; }
        }

        public override string ToString()
        {
            String lcCadena = "";
            lcCadena += base.ToString();
            // ToString on a null key returns an empty string, so a null classification adds just
            // |.
            lcCadena += this.siCveClasificacion.ToString() + "|";
            lcCadena += this.sDescClasificacion + "|";
            return lcCadena;
        }
        public override void StartNullDto()
        {
            // The classification key becomes null, but base.StartNullDto afterwards sets the
            // category key to 0, so the two keys end in different states.
            this.siCveClasificacion = default(Nullable<short>);
            this.sDescClasificacion = null;
            base.StartNullDto();
        }

    }
}
