/*
 * Groups a scheme's key, description, CP scheme and service, PREI scheme and cost center, and a
 * classification number. All of them are set through the full constructor or the copy constructor.
 */
using System;

namespace BELDETOR.Dto
{
    public class EsquemaDto
    {
        private String sCveEsquema { get; set; }
        private String sDescripcion { get; set; }
        private String sEsquemaCP { get; set; }
        private String sServicioCP { get; set; }
        private String sEsquemaPREI { get; set; }
        private String sCentroCostosPREI { get; set; }
        private Int32 sCveClasificacion { get; set; }

        public EsquemaDto() { }

        public EsquemaDto(String cveEsquema, String descripcion, String esquemaCP, String servicioCP, String esquemaPREI,
            String centroCostosPREI, Int32 cveClasificacion)
        {
            this.sCveEsquema = cveEsquema;
            this.sDescripcion = descripcion;
            this.sEsquemaCP = esquemaCP;
            this.sServicioCP = servicioCP;
            this.sEsquemaPREI = esquemaPREI;
            this.sCentroCostosPREI = centroCostosPREI;
            this.sCveClasificacion = cveClasificacion;
        }

        /// <summary>
        /// Reading dto's private properties is allowed because both instances are of the same
        /// class. A null dto throws NullReferenceException.
        /// </summary>
        public EsquemaDto(EsquemaDto dto)
        {
            this.sCveEsquema = dto.sCveEsquema;
            this.sDescripcion = dto.sDescripcion;
            this.sEsquemaCP = dto.sEsquemaCP;
            this.sServicioCP = dto.sServicioCP;
            this.sEsquemaPREI = dto.sEsquemaPREI;
            this.sCentroCostosPREI = dto.sCentroCostosPREI;
            this.sCveClasificacion = dto.sCveClasificacion;
        }
    }
}
