/*
 * Holds one disability group as a description and a key string, both starting as empty strings,
 * and renders them as a pipe-delimited line after the text from AbstractDto.ToString().
 */
using System;


namespace BELDETOR.Dto
{
    public class GrupoDiscapacidadDto : AbstractDto
    {
        private string sdescripcion = "";
        private string scveGrupoDiscapacidad = "";

        public GrupoDiscapacidadDto()
        {

        }

        public GrupoDiscapacidadDto(string sdescripcion, string scveGrupoDiscapacidad)
        {
            this.sdescripcion = sdescripcion;
            this.scveGrupoDiscapacidad = scveGrupoDiscapacidad;
        }

        /// <summary>
        /// Copies both strings from another instance; a null dto throws NullReferenceException
        /// before any field is set.
        /// </summary>
        public GrupoDiscapacidadDto(GrupoDiscapacidadDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.scveGrupoDiscapacidad = dto.scveGrupoDiscapacidad;
        }

        public string sDescripcion
        {
            get
            {
                return sdescripcion;
            }
            set
            {
                sdescripcion = value;
            }
        }

        public string sCveGrupoDiscapacidad
        {
            get
            {
                return scveGrupoDiscapacidad;
            }
            set
            {
                scveGrupoDiscapacidad = value;
            }
        }

        /// <summary>
        /// Base output comes first and each value is closed by a pipe, so a description "A" with
        /// key "1" yields the base text followed by "A|1|"; a null value leaves an empty slot
        /// between pipes.
        /// </summary>
        public override String ToString()
        {
            String result = "";
            result = result + base.ToString();
            result = result + sDescripcion + "|";
            result = result + sCveGrupoDiscapacidad + "|";
            return result;
        }

    }
}
