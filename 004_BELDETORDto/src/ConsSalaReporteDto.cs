/*
 * Holds one row of a room report as four strings and an integer capacity, and renders it as
 * pipe-delimited text. Values come in through the five-argument constructor, the copy constructor
 * or the property setters. ToString reads them back through the properties and places them after
 * whatever the AbstractDto ToString produces.
 */
using System;

namespace BELDETOR.Dto
{
    #region ConstanciaDto
    public class ConsSalaReporteDto : AbstractDto
    {

        /// <summary>
        /// Every string field starts empty rather than null and the capacity starts at 0, so an
        /// instance built with the parameterless constructor prints empty columns and a 0.
        /// </summary>
        private String sdescripcion = "";
        private String snombre = "";
        private String sexpr1 = "";
        private String scveNumeroSala = "";
        private int icapacidad = 0;

        //Constructores

        public ConsSalaReporteDto() { }

        public ConsSalaReporteDto(String sdescripcion,
                                   String snombre,
                                   String sexpr1,
                                   String scveNumeroSala,
                                   int icapacidad)
        {
            this.sdescripcion = sdescripcion;
            this.snombre = snombre;
            this.sexpr1 = sexpr1;
            this.scveNumeroSala = scveNumeroSala;
            this.icapacidad = icapacidad;
        }

        /// <summary>
        /// Copies only the five fields declared here. No base call is made, so the AbstractDto part
        /// is built by its parameterless constructor.
        /// </summary>
        public ConsSalaReporteDto(ConsSalaReporteDto dto)
        {
            sdescripcion = dto.sdescripcion;
            snombre = dto.snombre;
            sexpr1 = dto.sexpr1;
            scveNumeroSala = dto.scveNumeroSala;
            icapacidad = dto.icapacidad;
        }

        // Methods

        ///<summary>
        /// Gets  set sdescripcion.
        /// </summary>
        public String sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        ///<summary>
        /// Gets  set snombre.
        /// </summary>
        public String sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        ///<summary>
        /// Gets  set sexpr1.
        /// </summary>
        public String sExpr1
        {
            get { return sexpr1; }
            set { sexpr1 = value; }
        }

        ///<summary>
        /// Gets  set scveNumeroSala.
        /// </summary>
        public String sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }

        ///<summary>
        /// Gets  set icapacidad.
        /// </summary>
        public int iCapacidad
        {
            get { return icapacidad; }
            set { icapacidad = value; }
        }

        /// <summary>
        /// Returns the data of the table ConsSalaReporteDto as text
        /// </summary>
        public override String ToString()
        {
            // Each value is followed by a separator, so the text ends with a trailing pipe. For
            // example, with descripcion "A", nombre "B", expr1 empty, clave "3" and capacidad 20,
            // this method adds A|B||3|20|; the empty field shows as two adjacent pipes.
            String cadena = "";

            cadena += base.ToString();

            cadena += sDescripcion + "|";
            cadena += sNombre + "|";
            cadena += sExpr1 + "|";
            cadena += sCveNumeroSala + "|";
            cadena += iCapacidad + "|";

            return cadena;
        }
    }
    #endregion
}
