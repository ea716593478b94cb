/*
 * Holds a description, a key string and two bool flags, with blank, positional and copy
 * constructors. It writes them after the base text as pipe-separated values.
 */
using System;

namespace BELDETOR.Dto
{
    public class ParentescoDto : AbstractDto
    {
        private String sdescripcion = "";
        private String scveParentesco = "";
        private bool baplicaAsegurado = false;
        private bool baplicaPersonaAutorizada = false;

        public ParentescoDto() { }

        /// <summary>
        /// The parameters share the fields' names, so "this." is needed to reach the fields.
        /// </summary>
        public ParentescoDto(String sdescripcion, String scveParentesco, bool baplicaAsegurado, bool baplicaPersonaAutorizada)
        {
            this.sdescripcion = sdescripcion;
            this.scveParentesco = scveParentesco;
            this.baplicaAsegurado = baplicaAsegurado;
            this.baplicaPersonaAutorizada = baplicaPersonaAutorizada;
        }

        /// <summary>
        /// Copies all four fields, and a null dto throws NullReferenceException.
        /// </summary>
        public ParentescoDto(ParentescoDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.scveParentesco = dto.scveParentesco;
            this.baplicaAsegurado = dto.baplicaAsegurado;
            this.baplicaPersonaAutorizada = dto.baplicaPersonaAutorizada;
        }

        public String sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        public String sCveParentesco
        {
            get { return scveParentesco; }
            set { scveParentesco = value; }
        }

        public bool bAplicaAsegurado
        {
            get { return baplicaAsegurado; }
            set { baplicaAsegurado = value; }
        }

        public bool bAplicaPersonaAutorizada
        {
            get { return baplicaPersonaAutorizada; }
            set { baplicaPersonaAutorizada = value; }
        }

        /// <summary>
        /// Reads sdescripcion directly and the rest through properties, which gives the same values
        /// because the properties are plain. Bools print as True or False. For example, description
        /// "A", key "01", true and false give the base text plus "A|01|True|False|".
        /// </summary>
        public override string ToString()
        {
            String cadena = "";

            cadena += base.ToString();
            cadena += this.sdescripcion + "|";
            cadena += this.sCveParentesco + "|";
            cadena += this.bAplicaAsegurado + "|";
            cadena += this.bAplicaPersonaAutorizada + "|";
            return cadena;
        }
    }
}
