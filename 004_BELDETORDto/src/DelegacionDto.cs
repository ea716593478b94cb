/*
 * Holds three strings, a description, a key and a short description, set through a default, an
 * all-values or a copy constructor.
 */
using System;

namespace BELDETOR.Dto
{
    public class DelegacionDto : AbstractDto
    {
        /// <summary>
        /// All three start as empty strings, so a default instance reads no null until a setter
        /// assigns one.
        /// </summary>
        private String sdescripcion = "";
        private String scveDelegacion = "";
        private String sdescripcionCorta = "";

        public DelegacionDto()
        {
        }

        public DelegacionDto(String descripcion, String cveDelegacion, String descripcionCorta)
        {
            this.sDescripcion = descripcion;
            this.sCveDelegacion = cveDelegacion;
            this.sDescripcionCorta = descripcionCorta;
        }

        /// <summary>
        /// dto must not be null; sharing the string references is enough because strings are
        /// immutable.
        /// </summary>
        public DelegacionDto(DelegacionDto dto)
        {
            this.sDescripcion = dto.sDescripcion;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sDescripcionCorta = dto.sDescripcionCorta;            
        }

        //*******************get and sets

        public String sDescripcion
        {
            get { return sdescripcion; }
            set { this.sdescripcion = value; }
        }

        public String sCveDelegacion
        {
            get { return scveDelegacion; }
            set { this.scveDelegacion = value; }
        }

        public String sDescripcionCorta
        {
            get { return sdescripcionCorta; }
            set { this.sdescripcionCorta = value; }
        }

    }
}
