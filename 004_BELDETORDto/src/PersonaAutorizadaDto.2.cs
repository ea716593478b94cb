/*
 * Holds seventeen values in get/set properties over private fields: fourteen strings, two optional
 * shorts and one byte array. An instance is built empty, from all seventeen values, or as a copy
 * of another instance. ToString writes every value after the base class text, each followed by a
 * pipe. StartNullDto overrides a base member to set every property to null, a state the empty
 * constructor never produces, because that constructor leaves the strings empty and the shorts at
 * 0.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonaAutorizadaDto : AbstractDto
    {
        #region [ATRIBUTOS]
        string scurp = "";
        string sapellidoPaterno = "";
        string sapellidoMaterno = "";
        string scvePersonaAutorizada = "";
        string snombre = "";
        string scalle = "";
        string snumeroExterior = "";
        string snumeroInterior = "";
        string scolonia = "";
        string scodigoPostal = "";
        string stelefonoCasa = "";
        string stelefonoTrabajo = "";
        string sextension = "";
        /// <summary>
        /// Both codes start at 0, not null, so null only appears when it is set explicitly or
        /// through StartNullDto.
        /// </summary>
        Nullable<Int16> sicveEntidadFederativa = 0;
        Nullable<Int16> sicveMunicipio = 0;
        /// <summary>
        /// The photo has no initializer, so it is null until set. ToString and the copy constructor
        /// both accept that null.
        /// </summary>
        byte[] btfoto;
        string snombreAseg = "";
        #endregion

        #region [CONSTRUCTOR]
        public PersonaAutorizadaDto()
        {
        }
        /// <summary>
        /// The two codes arrive as plain Int16 and are widened to nullable, so this constructor
        /// always leaves them with a value.
        /// </summary>
        public PersonaAutorizadaDto(string scurp, string sapellidoPaterno, string sapellidoMaterno, string scvePersonaAutorizada,
            string snombre, string scalle, string snumeroExterior, string snumeroInterior, string scolonia, string scodigoPostal,
            string stelefonoCasa, string stelefonoTrabajo, string sextension, Int16 sicveEntidadFederativa, Int16 sicveMunicipio, byte[] btfoto, string snombreAseg)
        {
            this.scurp = scurp;
            this.sapellidoPaterno = sapellidoPaterno;
            this.sapellidoMaterno = sapellidoMaterno;
            this.scvePersonaAutorizada = scvePersonaAutorizada;
            this.snombre = snombre;
            this.scalle = scalle;
            this.snumeroExterior = snumeroExterior;
            this.snumeroInterior = snumeroInterior;
            this.scolonia = scolonia;
            this.scodigoPostal = scodigoPostal;
            this.stelefonoCasa = stelefonoCasa;
            this.stelefonoTrabajo = stelefonoTrabajo;
            this.sextension = sextension;
            this.sicveEntidadFederativa = sicveEntidadFederativa;
            this.sicveMunicipio = sicveMunicipio;
            this.btfoto = btfoto;
            this.snombreAseg = snombreAseg;
        }
        /// <summary>
        /// The photo array is assigned by reference, so the copy and its source share one array,
        /// and a byte changed through either shows in both. The strings and shorts are independent.
        /// </summary>
        public PersonaAutorizadaDto(PersonaAutorizadaDto dto)
        {
            this.scurp = dto.scurp;
            this.sapellidoPaterno = dto.sapellidoPaterno;
            this.sapellidoMaterno = dto.sapellidoMaterno;
            this.scvePersonaAutorizada = dto.scvePersonaAutorizada;
            this.snombre = dto.snombre;
            this.scalle = dto.scalle;
            this.snumeroExterior = dto.snumeroExterior;
            this.snumeroInterior = dto.snumeroInterior;
            this.scolonia = dto.scolonia;
            this.scodigoPostal = dto.scodigoPostal;
            this.stelefonoCasa = dto.stelefonoCasa;
            this.stelefonoTrabajo = dto.stelefonoTrabajo;
            this.sextension = dto.sextension;
            this.sicveEntidadFederativa = dto.sicveEntidadFederativa;
            this.sicveMunicipio = dto.sicveMunicipio;
            this.btfoto = dto.btfoto;
            this.snombreAseg = dto.snombreAseg;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        /// <summary>
        /// Declared first here, but written last by ToString and set by the last constructor
        /// parameter.
        /// </summary>
        public string sNombreAseg { get { return snombreAseg; } set { snombreAseg = value; } }
        public string sCURP { get { return scurp; } set { scurp = value; } }
        public string sApellidoPaterno { get { return sapellidoPaterno; } set { sapellidoPaterno = value; } }
        public string sApellidoMaterno { get { return sapellidoMaterno; } set { sapellidoMaterno = value; } }
        public string sCvePersonaAutorizada { get { return scvePersonaAutorizada; } set { scvePersonaAutorizada = value; } }
        public string sNombre { get { return snombre; } set { snombre = value; } }
        public string sCalle { get { return scalle; } set { scalle = value; } }
        public string sNumeroExterior { get { return snumeroExterior; } set { snumeroExterior = value; } }
        public string sNumeroInterior { get { return snumeroInterior; } set { snumeroInterior = value; } }
        public string sColonia { get { return scolonia; } set { scolonia = value; } }
        public string sCodigoPostal { get { return scodigoPostal; } set { scodigoPostal = value; } }
        public string sTelefonoCasa { get { return stelefonoCasa; } set { stelefonoCasa = value; } }
        public string sTelefonoTrabajo { get { return stelefonoTrabajo; } set { stelefonoTrabajo = value; } }
        public string sExtension { get { return sextension; } set { sextension = value; } }
        public Nullable<Int16> siCveEntidadFederativa { get { return sicveEntidadFederativa; } set { sicveEntidadFederativa = value; } }
        public Nullable<Int16> siCveMunicipio { get { return sicveMunicipio; } set { sicveMunicipio = value; } }
        public byte[] btFoto { get { return btfoto; } set { btfoto = value; } }
        #endregion

        public override string ToString()
        {
            string lineText = "";

            lineText += base.ToString();
            lineText += sCURP + "|";
            lineText += sApellidoPaterno + "|";
            lineText += sApellidoMaterno + "|";
            lineText += sCvePersonaAutorizada + "|";
            lineText += sNombre + "|";
            lineText += sCalle + "|";
            lineText += sNumeroExterior + "|";
            lineText += sNumeroInterior + "|";
            lineText += sColonia + "|";
            lineText += sCodigoPostal + "|";
            lineText += sTelefonoCasa + "|";
            lineText += sTelefonoTrabajo + "|";
            lineText += sExtension + "|";
            // A code without a value prints as an empty string, while 0 prints as 0. A null code
            // therefore leaves an empty slot between pipes.
            lineText += siCveEntidadFederativa.ToString() + "|";
            lineText += siCveMunicipio.ToString() + "|";
            // ToString on an array yields its type name, System.Byte[], not the bytes, so the
            // photo's content never reaches the line. A null photo adds only the pipe.
            lineText += btFoto?.ToString() + "|";
            lineText += sNombreAseg + "|";

            return lineText;
        }



        /// <summary>
        /// Sets each of the seventeen properties to null, so a later ToString gives the base text
        /// followed by seventeen bare pipes.
        /// </summary>
        public override void StartNullDto()
        {
            sCURP = null;
            sApellidoPaterno = null;
            sApellidoMaterno = null;
            sCvePersonaAutorizada = null;
            sNombre = null;
            sCalle = null;
            sNumeroExterior = null;
            sNumeroInterior = null;
            sColonia = null;
            sCodigoPostal = null;
            sTelefonoCasa = null;
            sTelefonoTrabajo = null;
            sExtension = null;
            siCveEntidadFederativa = null;
            siCveMunicipio = null;
            btFoto = null;
            sNombreAseg = null;

        }
    }
}
