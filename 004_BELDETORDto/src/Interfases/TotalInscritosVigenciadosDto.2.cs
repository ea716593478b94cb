using System;

namespace BELDETOR.Dto.Interfases
{
    /// <summary>
    /// DTO para el CK_TotalInscritosVigenciados
    /// </summary>
    public class TotalInscritosVigenciadosDto : AbstractDto
    {

        /// <summary>
        /// Campo que especifica la iTotalInscritos
        /// </summary>
        private int itotalInscritos;

        /// <summary>
        /// Campo que especifica la iTotalVigencias
        /// </summary>
        private int itotalVigencias;

        /// <summary>
        /// Campo que especifica la iTotalInscritosSala
        /// </summary>
        private int itotalInscritosSala;

        /// <summary>
        /// Campo que especifica la iTotalVigenciasSala
        /// </summary>
        private int itotalVigenciasSala;

        /// <summary>
        /// Constructor 
        /// </summary>
        public TotalInscritosVigenciadosDto() { }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="totalInscritos">Inscripción total</param>
        /// <param name="totalVigencias">Inscripción en vigencia total</param>
        /// <param name="totalInscritosSala">Inscripción por sala</param>
        /// <param name="totalVigenciasSala">Inscripción en vigencia por sala</param>
        public TotalInscritosVigenciadosDto(int totalInscritos, int totalVigencias, int totalInscritosSala, int totalVigenciasSala)
        {
            // The values are stored as given; there is no check that they are non-negative or that
            // the room totals fit within the overall totals.
            itotalInscritos = totalInscritos;
            itotalVigencias = totalVigencias;
            itotalInscritosSala = totalInscritosSala;
            itotalVigenciasSala = totalVigenciasSala;
        }

        /// <summary>
        /// Constructor de copia
        /// </summary>
        /// <param name="dto">DTO que contiene la información a copiar</param>
        public TotalInscritosVigenciadosDto(TotalInscritosVigenciadosDto dto)
        {
            // The base fields are not copied here, because no base copy constructor is called.
            itotalInscritos = dto.itotalInscritos;
            itotalVigencias = dto.itotalVigencias;
            itotalInscritosSala = dto.itotalInscritosSala;
            itotalVigenciasSala = dto.itotalVigenciasSala;
        }

        /// <summary>
        /// Propiedad para indicar la iTotalInscritos
        /// </summary>
        public int iTotalInscritos
        {
            set { itotalInscritos = value; }
            get { return itotalInscritos; }
        }

        /// <summary>
        /// Propiedad para indicar la iTotalVigencias
        /// </summary>
        public int iTotalVigencias
        {
            set { itotalVigencias = value; }
            get { return itotalVigencias; }
        }

        /// <summary>
        /// Propiedad para indicar la iTotalInscritosSala
        /// </summary>
        public int iTotalInscritosSala
        {
            set { itotalInscritosSala = value; }
            get { return itotalInscritosSala; }
        }

        /// <summary>
        /// Propiedad para indicar la iTotalVigenciasSala
        /// </summary>
        public int iTotalVigenciasSala
        {
            set { itotalVigenciasSala = value; }
            get { return itotalVigenciasSala; }
        }

        /// <summary>
        /// Convierte a un cadena de caracteres el objeto
        /// </summary>
        /// <returns>Cadena con el contenido del objeto</returns>
        public override string ToString()
        {
            String cadena = "";
            // The four totals are appended after the base text in the order enrolled, in force,
            // enrolled by room, in force by room. For example, 40, 35, 10 and 9 give
            // "40|35|10|9|".
            cadena += base.ToString();

            cadena = cadena + iTotalInscritos.ToString() + "|";
            cadena = cadena + iTotalVigencias.ToString() + "|";
            cadena = cadena + iTotalInscritosSala.ToString() + "|";
            cadena = cadena + iTotalVigenciasSala.ToString() + "|";
            return cadena;
        }
    }
}
