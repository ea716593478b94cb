/*
 * Represents one disability assigned to a child: the disability clave and its group clave, the
 * child's CURP, a consecutive number, and start and end dates. All six members are private fields
 * exposed by pass-through properties with no validation. Any value is stored as given, including
 * null strings or an end date earlier than the start date.
 */
using System;

namespace BELDETOR.Dto
{
    public class DiscapacidadesNinoDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla discapacidadesninos de BD
        private string scveDiscapacidad = "";
        private string scveGrupoDiscapacidad = "";
        /// <summary>
        /// Strings start empty and the consecutive number starts at zero; nothing here assigns or
        /// increments iconsecutivo, so it only holds what a caller sets.
        /// </summary>
        private string scURPNino = "";
        private int iconsecutivo = 0;
        /// <summary>
        /// Both dates read DateTime.Now at construction, so an unset instance has start and end at
        /// nearly the same moment rather than a sentinel value.
        /// </summary>
        private DateTime dfechainiciodiscapacidad = DateTime.Now;
        private DateTime dfechafindiscapacidad = DateTime.Now;
        #endregion

        #region Constructores
        public DiscapacidadesNinoDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="cveDiscapacidad">CveDiscapacidad</param>
        /// <param name="cveGrupoDiscapacidad">CveGrupoDiscapacidad</param>
        /// <param name="cURPNino">CURPNino</param>
        /// <param name="Consecutivo">Consecutivo</param>
        /// <param name="FechaInicioDiscapacidad">FechaInicioDiscapacidad</param>
        /// <param name="FechaFinDiscapacidad">FechaFinDiscapacidad</param>
        public DiscapacidadesNinoDto(string cveDiscapacidad,  string cveGrupoDiscapacidad, string cURPNino,
                                     int Consecutivo, DateTime FechaInicioDiscapacidad, DateTime FechaFinDiscapacidad)
        {
            this.sCveDiscapacidad = cveDiscapacidad;
            this.sCveGrupoDiscapacidad = cveGrupoDiscapacidad;
            this.sCURPNino = cURPNino;
            this.iConsecutivo = Consecutivo;
            this.dFechaInicioDiscapacidad = FechaInicioDiscapacidad;
            this.dFechaFinDiscapacidad = FechaFinDiscapacidad;
        }

        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto DiscapacidadesNinoDto a clonar</param>
        public DiscapacidadesNinoDto(DiscapacidadesNinoDto dto)
        {
            // The first three values are copied through properties and the last three go straight
            // into the fields; every property is a plain pass-through, so both routes give the
            // same result. A null dto throws NullReferenceException.
            this.sCveDiscapacidad = dto.sCveDiscapacidad;
            this.sCveGrupoDiscapacidad = dto.sCveGrupoDiscapacidad;
            this.sCURPNino = dto.sCURPNino;
            this.iconsecutivo = dto.iconsecutivo;
            this.dfechainiciodiscapacidad = dto.dfechainiciodiscapacidad;
            this.dfechafindiscapacidad = dto.dfechafindiscapacidad;
        }
        #endregion

        #region Propiedades
        public string sCveDiscapacidad
        {
            get { return this.scveDiscapacidad; }
            set { this.scveDiscapacidad = value; }
        }

        public string sCveGrupoDiscapacidad
        {
            get { return this.scveGrupoDiscapacidad; }
            set { this.scveGrupoDiscapacidad = value; }
        }

        public string sCURPNino
        {
            get { return this.scURPNino; }
            set { this.scURPNino = value; }
        }

        public int iConsecutivo
        {
            get { return this.iconsecutivo; }
            set { this.iconsecutivo = value; }
        }

        public DateTime dFechaInicioDiscapacidad
        {
            get { return this.dfechainiciodiscapacidad;}
            set {this.dfechainiciodiscapacidad = value; }
        }

        public DateTime dFechaFinDiscapacidad
        {
            get { return this.dfechafindiscapacidad;}
            set {this.dfechafindiscapacidad = value; }
        }
        #endregion
    }
}
