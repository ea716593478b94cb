/*
 * Holds a disability record keyed by sCveDiscapacidad, sCveGrupoDiscapacidad and sCURPNino, with
 * location keys, a consecutive number, a start date and an optional end date. Instances are built
 * empty, from ten values, or as a copy of another instance. ToString flattens the record into
 * pipe-terminated text after the BaseDto prefix.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla Discapacidad
    /// </summary>
    [Serializable()]
    public class DiscapacidadNinoDtoSync : BaseDto
    {
        public String sCveDiscapacidad { get; set; }
        public String sCveGrupoDiscapacidad { get; set; }
        public String sCURPNino { get; set; }
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }
        public Int16 iConsecutivo { get; set; }
        public DateTime dFechaInicioDiscapacidad { get; set; }
        public DateTime? dFechaFinDiscapacidad { get; set; }

        /// <summary>
        /// Inicializa una nueva instancia de la clase <see cref="DiscapacidadNinoDtoSync"/>.
        /// </summary>
        public DiscapacidadNinoDtoSync()
            : base()
        {
        }

        /// <summary>
        /// Assigns the ten arguments in order to their properties. The base constructor still runs
        /// implicitly, so bEjecutado starts false and sMensaje starts empty.
        /// </summary>
        public DiscapacidadNinoDtoSync(String sCveDiscapacidad,
                              String sCveGrupoDiscapacidad,
                              String sCURPNino,
                              String sCveNumeroUnidad,
                              String sCveDelegacion,
                              String sCveEsquema,
                              String sCveLocalidad,
                              Int16 iConsecutivo,
                              DateTime dFechaInicioDiscapacidad,
                              DateTime? dFechaFinDiscapacidad)
        {
            this.sCveDiscapacidad = sCveDiscapacidad;
            this.sCveGrupoDiscapacidad = sCveGrupoDiscapacidad;
            this.sCURPNino = sCURPNino;
            this.sCveNumeroUnidad = sCveNumeroUnidad;
            this.sCveDelegacion = sCveDelegacion;
            this.sCveEsquema = sCveEsquema;
            this.sCveLocalidad = sCveLocalidad;
            this.iConsecutivo = iConsecutivo;
            this.dFechaInicioDiscapacidad = dFechaInicioDiscapacidad;
            this.dFechaFinDiscapacidad = dFechaFinDiscapacidad;
        }

        /// <summary>
        /// Copies the ten record properties from dto. bEjecutado and sMensaje are not taken from
        /// dto and keep the BaseDto defaults. A null dto throws NullReferenceException at the first
        /// read.
        /// </summary>
        public DiscapacidadNinoDtoSync(DiscapacidadNinoDtoSync dto)
            : base()
        {
            this.sCveDiscapacidad = dto.sCveDiscapacidad;
            this.sCveGrupoDiscapacidad = dto.sCveGrupoDiscapacidad;
            this.sCURPNino = dto.sCURPNino;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.iConsecutivo = dto.iConsecutivo;
            this.dFechaInicioDiscapacidad = dto.dFechaInicioDiscapacidad;
            this.dFechaFinDiscapacidad = dto.dFechaFinDiscapacidad;
        }

        /// <summary>
        /// Starts with BaseDto.ToString, which yields this runtime type's full name and the flag,
        /// then appends each field with a trailing pipe. Null strings add nothing and a null end
        /// date prints empty. So with only iConsecutivo set to 3, the text after the type name is
        /// "False||||||||3|", then DateTime.MinValue in the current culture, then "||".
        /// </summary>
        public override string ToString()
        {
            String cadena = "";
            cadena += base.ToString();
            cadena += this.sCveDiscapacidad + "|";
            cadena += this.sCveGrupoDiscapacidad + "|";
            cadena += this.sCURPNino + "|";
            cadena += this.sCveNumeroUnidad + "|";
            cadena += this.sCveDelegacion + "|";
            cadena += this.sCveEsquema + "|";
            cadena += this.sCveLocalidad + "|";
            cadena += this.iConsecutivo.ToString() + "|";
            cadena += this.dFechaInicioDiscapacidad.ToString() + "|";
            cadena += this.dFechaFinDiscapacidad.ToString() + "|";
            return cadena;
        }
    }
}
