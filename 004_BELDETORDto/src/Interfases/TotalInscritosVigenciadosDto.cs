/*
 * Carries four integer counters, two for the month and two for the last fortnight, and renders
 * them as a pipe-delimited line after the inherited AbstractDto text. The values can be given all
 * at once through the full constructor, copied from another instance, or set one at a time through
 * the properties.
 */
using System;

namespace BELDETOR.Dto.Interfases
{
    public class TotalInscritosVigenciadosDto: AbstractDto
    {
        /// <summary>
        /// All four counters default to zero, so an instance built with the empty constructor
        /// prints "0|0|0|0|" after the base text.
        /// </summary>
        private int itotalInscritos = 0;        //Total de inscritos en el mes            
        private int itotalVigencias = 0;        //Total de vigencias en el mes        
        private int itotalInscritosSala = 0;    //Total de inscritos en la ultima quincena        
        private int itotalVigenciasSala = 0;    //Total de vigencias en la ultima quincena    

        /// <summary>
        /// Constructor vacio 
        /// </summary>
        public TotalInscritosVigenciadosDto()
        {
        }

        /// <summary>
        /// Contructor completo
        /// </summary>
        public TotalInscritosVigenciadosDto(int totalInscritos, int totalVigencias, int totalInscritosSala, int totalVigenciasSala)
        {
            this.itotalInscritos = totalInscritos;
            this.itotalVigencias = totalVigencias;
            this.itotalInscritosSala = totalInscritosSala;
            this.itotalVigenciasSala = totalVigenciasSala;
        }

        /// <summary>
        /// Copies the four counters by value. A null dto throws on the first field read, before
        /// anything is assigned.
        /// </summary>
        public TotalInscritosVigenciadosDto(TotalInscritosVigenciadosDto dto)
        {
            this.itotalInscritos = dto.itotalInscritos;
            this.itotalVigencias = dto.itotalVigencias;
            this.itotalInscritosSala = dto.itotalInscritosSala;
            this.itotalVigenciasSala = dto.itotalVigenciasSala;
        }

        public int iTotalInscritos
        {
            get {return itotalInscritos;}
            set{itotalInscritos = value;}
        }

        public int iTotalVigencias
        {
            get { return itotalVigencias; }
            set { itotalVigencias = value; }
        }

        public int iTotalInscritosSala
        {
            get { return itotalInscritosSala; }
            set { itotalInscritosSala = value; }
        }

        public int iTotalVigenciasSala
        {
            get { return itotalVigenciasSala; }
            set { itotalVigenciasSala = value; }
        }

        /// <summary>
        /// This order is the layout a reader must split on: month inscribed, month vigencias,
        /// fortnight inscribed, fortnight vigencias. With 10, 8, 4 and 3 the tail is "10|8|4|3|".
        /// Ints are never null, so every slot holds a number.
        /// </summary>
        public override string ToString()
        {
            String Trama = "";
            Trama += base.ToString();
            
            Trama += iTotalInscritos.ToString() + "|";
            Trama += iTotalVigencias.ToString() + "|";
            Trama += iTotalInscritosSala.ToString() + "|";
            Trama += iTotalVigenciasSala.ToString() + "|";
            return Trama;
        }
    }
}
