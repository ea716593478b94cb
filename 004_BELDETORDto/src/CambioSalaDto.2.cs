/*
 * Groups nine values into one mutable object: sCURPNino, sMesIngreso, iSpid, the keys
 * sCveNumeroSala, sCveNumeroUnidad, sCveDelegacion and sCveTurno, a birth date and a name. Callers
 * fill it through a nine-argument constructor, a copy constructor or pass-through properties.
 * Nothing checks formats or whether the keys agree with each other. ToString flattens the values
 * into one pipe-separated line after the base class text, and the class does not override
 * StartNullDto.
 */
using System;

namespace BELDETOR.Dto
{
    public class CambioSalaDto : AbstractDto
    {
        /// <summary>
        /// These fields have no access modifier, so they are private by default. Every one starts
        /// as an empty string or 0, never null.
        /// </summary>
        string scurpNino = "";
        string smesIngreso = "";
        int ispid = 0;
        string scveNumeroSala = "";
        string scveNumeroUnidad = "";
        string scveDelegacion = "";
        string scveTurno = "";
        /// <summary>
        /// Evaluated at construction, so an instance that is never given a birth date carries its
        /// own creation time.
        /// </summary>
        DateTime dfechaNacimiento = DateTime.Now;
        string snombre = ""; 

        //Ctors 

        public CambioSalaDto() 
        { 
        } 
 
        /// <summary>
        /// Stores all nine arguments unchanged. The keys stay strings, so any leading zeros in them
        /// are kept.
        /// </summary>
        public CambioSalaDto(string scurpNino, string smesIngreso, int ispid, string scveNumeroSala, string scveNumeroUnidad, string scveDelegacion, string scveTurno, DateTime dfechaNacimiento, string snombre) 
        { 
                this.scurpNino=scurpNino; 
                this.smesIngreso=smesIngreso; 
                this.ispid=ispid; 
                this.scveNumeroSala=scveNumeroSala; 
                this.scveNumeroUnidad=scveNumeroUnidad; 
                this.scveDelegacion=scveDelegacion; 
                this.scveTurno=scveTurno; 
                this.dfechaNacimiento=dfechaNacimiento; 
                this.snombre=snombre; 
        } 
 
        /// <summary>
        /// Copies each field from the source. A null source throws NullReferenceException.
        /// </summary>
        public CambioSalaDto(CambioSalaDto Dto) 
        { 
            this.scurpNino = Dto.scurpNino; 
            this.smesIngreso = Dto.smesIngreso; 
            this.ispid = Dto.ispid; 
            this.scveNumeroSala = Dto.scveNumeroSala; 
            this.scveNumeroUnidad = Dto.scveNumeroUnidad; 
            this.scveDelegacion = Dto.scveDelegacion; 
            this.scveTurno = Dto.scveTurno; 
            this.dfechaNacimiento = Dto.dfechaNacimiento; 
            this.snombre = Dto.snombre; 
        }

        //Getters y Setters 
 
        public string sCURPNino 
        { 
            get 
            { 
                return scurpNino; 
            } 
            set
            { 
                scurpNino = value; 
            } 
        } 
 
 
        public string sMesIngreso 
        { 
            get 
            { 
                return smesIngreso; 
            } 
            set
            { 
                smesIngreso = value; 
            } 
        } 
 
        /// <summary>
        /// This is the only numeric key here. As a non-nullable int it cannot be absent, and it
        /// defaults to 0.
        /// </summary>
        public int iSpid 
        { 
            get 
            { 
                return ispid; 
            } 
            set
            { 
                ispid = value; 
            } 
        } 
 
 
        public string sCveNumeroSala 
        { 
            get 
            { 
                return scveNumeroSala; 
            } 
            set
            { 
                scveNumeroSala = value; 
            } 
        } 
 
 
        public string sCveNumeroUnidad 
        { 
            get 
            { 
                return scveNumeroUnidad; 
            } 
            set
            { 
                scveNumeroUnidad = value; 
            } 
        } 
 
 
        public string sCveDelegacion 
        { 
            get 
            { 
                return scveDelegacion; 
            } 
            set
            { 
                scveDelegacion = value; 
            } 
        } 
 
 
        public string sCveTurno 
        { 
            get 
            { 
                return scveTurno; 
            } 
            set
            { 
                scveTurno = value; 
            } 
        } 
 
 
        public DateTime dFechaNacimiento 
        { 
            get 
            { 
                return dfechaNacimiento; 
            } 
            set
            { 
                dfechaNacimiento = value; 
            } 
        } 
 
 
        public string sNombre 
        { 
            get 
            { 
                return snombre; 
            } 
            set
            { 
                snombre = value; 
            } 
        }

        //Resto.

        public override string ToString() 
        { 
            // Produces the base text, then nine pipe-terminated values in field order. The date
            // uses the current culture's format. A null string adds nothing between its pipes, so
            // a null sNombre leaves the line ending in "||".
            string SharpToString = ""; 
 
            SharpToString += base.ToString(); 
            SharpToString+= this.sCURPNino + "|"; 
            SharpToString+= this.sMesIngreso + "|"; 
            SharpToString+= this.iSpid.ToString() + "|"; 
            SharpToString+= this.sCveNumeroSala + "|"; 
            SharpToString+= this.sCveNumeroUnidad + "|"; 
            SharpToString+= this.sCveDelegacion + "|"; 
            SharpToString+= this.sCveTurno + "|"; 
            SharpToString+= this.dFechaNacimiento.ToString() + "|"; 
            SharpToString+= this.sNombre + "|"; 
 
            return SharpToString ; 
        } 

    }
}
