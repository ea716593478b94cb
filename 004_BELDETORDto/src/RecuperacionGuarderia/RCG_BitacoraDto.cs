/*
 * Records one log entry for a request: its Guid, a state string, a timestamp, and delegation,
 * unit, scheme and locality keys. Unlike the other DTOs here, it overrides neither ToString nor
 * StartNullDto, so both behave as AbstractDto defines them.
 */
using System;

namespace BELDETOR.Dto.RecuperacionGuarderia
{
    public class RCG_BitacoraDto : AbstractDto
    {
        /// <summary>
        /// new Guid() is Guid.Empty, so an entry built with the empty constructor has no request
        /// identifier until gIdSolicitud is set.
        /// </summary>
        private Guid gidsolicitud = new Guid();
        private String sestado = "";
        /// <summary>
        /// Field initializers run before every constructor body, so DateTime.Now (local time) is
        /// read on each construction. The full and copy constructors then overwrite it with the
        /// supplied or copied date.
        /// </summary>
        private DateTime dfecha = DateTime.Now;
        private String scvedelegacion = "";
        private String scvenumeroUnidad = "";
        private String scveesquema = "";
        private String scvelocalidad = "";
        /// <summary>
        /// Constructor por defecto
        /// </summary>
        public RCG_BitacoraDto() { }

        /// <summary>
        /// Constructor
        /// </summary>
        public RCG_BitacoraDto(Guid idsolicitud, String estado, DateTime fecha, String cvedelegacion, String cvenumeroUnidad, String cveesquema, String cvelocalidad)
        {
            // Every value is stored as given. Nothing checks that the strings are non-null or that
            // fecha is a sensible moment.
            this.gidsolicitud = idsolicitud;
            this.sestado = estado;
            this.dfecha = fecha;
            this.scvedelegacion = cvedelegacion;
            this.scvenumeroUnidad = cvenumeroUnidad;
            this.scveesquema = cveesquema;
            this.scvelocalidad = cvelocalidad;
        }

        /// <summary>
        /// Constructor por copia
        /// </summary>
        public RCG_BitacoraDto(RCG_BitacoraDto dto)
        {
            // Guid and DateTime are value types and strings are immutable, so the copy is
            // independent. The copy carries the source's timestamp, not the time of copying.
            this.gidsolicitud = dto.gidsolicitud;
            this.sestado = dto.sestado;
            this.dfecha = dto.dfecha;
            this.scvedelegacion = dto.scvedelegacion;
            this.scvenumeroUnidad = dto.scvenumeroUnidad;
            this.scveesquema = dto.scveesquema;
            this.scvelocalidad = dto.scvelocalidad;
        }

        public Guid gIdSolicitud
        {
            get { return gidsolicitud; }
            set { gidsolicitud = value; }
        }
        public String sEstado
        {
            get { return sestado; }
            set { sestado = value; }
        }
        public DateTime dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }
        public String sCveDelegacion
        {
            get { return scvedelegacion; }
            set { scvedelegacion = value; }
        }
        public String sCveNumeroUnidad
        {
            get { return scvenumeroUnidad; }
            set { scvenumeroUnidad = value; }
        }
        public String sCveEsquema
        {
            get { return scveesquema; }
            set { scveesquema = value; }
        }
        public String sCveLocalidad
        {
            get { return scvelocalidad; }
            set { scvelocalidad = value; }
        }
    }
}
