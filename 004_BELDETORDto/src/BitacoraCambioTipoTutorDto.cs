using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class BitacoraCambioTipoTutorDto : AbstractDto
    {
        #region Contructores
        /// <summary>
        /// Constructor de la clase
        /// </summary>
        public BitacoraCambioTipoTutorDto() { }
        #endregion

        #region DTO
        /// <summary>
        /// Propiedad entera para obtener o asignar el consecutivo
        /// </summary>
        public int iIdBitacoraCambioTipoTutor { get; set; }

        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha del movimiento
        /// </summary>
        public DateTime dFechaMovimiento { get; set; }

        /// <summary>
        /// Propiedad string para obtener o asignar la matrícula anterior
        /// </summary>
        public string cMatriculaAnt { get; set; }

        /// <summary>
        /// Propiedad string para obtener o asignar la razón social anterior
        /// </summary>
        public string cRazonSocialAnt { get; set; }

        /// <summary>
        /// Propiedad string para obtener o asignar el NSS de la persona que firmo
        /// </summary>
        public string cNSSAnt { get; set; }

        /// <summary>
        /// Propiedad short para obtener o asignar el código del tipo de tutor anterior
        /// </summary>
        public short iIdCatTipoTutorAnt { get; set; }

        /// <summary>
        /// Propiedad string para obtener o asignar la nueva matrícula
        /// </summary>
        public string cMatriculaNva { get; set; }

        /// <summary>
        /// Propiedad string para obtener o asignar la nueva razón social
        /// </summary>
        public string cRazonSocialNva { get; set; }

        /// <summary>
        /// Propiedad string para obtener o asignar el NSS de la persona que firmo
        /// </summary>
        public string cNSSNvo { get; set; }

        /// <summary>
        /// Propiedad short para obtener o asignar el código del tipo de tutor nuevo
        /// </summary>
        public short iIdCatTipoTutorNvo { get; set; }
        #endregion

        #region Funciones de la clase
        /// <summary>
        /// Método que muestra toda la traza del objeto ObjetoBitacoraCambioTipoTutor
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// iIdBitacoraCambioTipoTutor|dFechaMovimiento|cMatriculaAnt|cRazonSocialAnt|cNSSAnt|iIdCatTipoTutorAnt|cMatriculaNva|cRazonSocialNva|cNSSNvo|
        /// iIdCatTipoTutorNvo\n</returns>
        public override string ToString()
        {
            // Value-typed properties always print something: an unset id or tutor type prints 0,
            // and an unset date prints the date of DateTime.MinValue. Unset strings leave empty
            // slots, and StartNullDto is not overridden.
            string traza = "";
            traza += base.ToString();
            traza += iIdBitacoraCambioTipoTutor.ToString() + "|";
            // Short date only, so the time of the movement is not in the trace.
            traza += dFechaMovimiento.ToShortDateString() + "|";
            traza += cMatriculaAnt + "|";
            traza += cRazonSocialAnt + "|";
            traza += cNSSAnt + "|";
            // Prints the tutor type codes as plain numbers, old before new, in the same order as
            // the matrícula, razón social and NSS pairs.
            traza += iIdCatTipoTutorAnt.ToString() + "|";
            traza += cMatriculaNva + "|";
            traza += cRazonSocialNva + "|";
            traza += cNSSNvo + "|";
            traza += iIdCatTipoTutorNvo.ToString() + "|";
            return traza;
        }
    }
    #endregion
}
