/*
 * Holds a string key, a description, a numeric type key, an optional order, a disease text and a
 * boolean status. Constructors and setters fill the private fields. ToString writes the six values
 * after the base class text, each pipe-terminated. StartNullDto sets the text fields and the order
 * to null.
 */
using System;

namespace BELDETOR.Dto
{
    public class VacunaDto : AbstractDto
    {
        private System.String scveVacuna="";
        private System.String sdescripcion="";
        private System.Int32 icveTipoVacuna=0;
        /// <summary>
        /// The nullable order starts at 0, not null, so it only becomes null through the setter or
        /// StartNullDto; the value constructor takes a plain Int32 and cannot pass null.
        /// </summary>
        private System.Nullable<System.Int32> iorden=0;
        private System.String senfermedad="";
        private System.Boolean bestatus=false;

        public VacunaDto()
        {
        }

        public VacunaDto(
            System.String scveVacuna,
            System.String sdescripcion,
            System.Int32 icveTipoVacuna,
            System.Int32 iorden,
            System.String senfermedad,
            System.Boolean bestatus)
        {
            this.scveVacuna = scveVacuna;
            this.sdescripcion = sdescripcion;
            this.icveTipoVacuna = icveTipoVacuna;
            this.iorden = iorden;
            this.senfermedad = senfermedad;
            this.bestatus = bestatus;
        }

        public VacunaDto(VacunaDto dto)
        {
            this.scveVacuna = dto.scveVacuna;
            this.sdescripcion = dto.sdescripcion;
            this.icveTipoVacuna = dto.icveTipoVacuna;
            this.iorden = dto.iorden;
            this.senfermedad = dto.senfermedad;
            this.bestatus = dto.bestatus;
        }

        public System.String sCveVacuna
        {
            set { scveVacuna = value; }
            get { return scveVacuna; }
        }

        public System.String sDescripcion
        {
            set { sdescripcion = value; }
            get { return sdescripcion; }
        }

        public System.Int32 iCveTipoVacuna
        {
            set { icveTipoVacuna = value; }
            get { return icveTipoVacuna; }
        }

        public System.Nullable<System.Int32> iOrden
        {
            set { iorden = value; }
            get { return iorden; }
        }

        public System.String sEnfermedad
        {
            set { senfermedad = value; }
            get { return senfermedad; }
        }

        public System.Boolean bEstatus
        {
            set { bestatus = value; }
            get { return bestatus; }
        }

        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            sText += sCveVacuna + '|';
            sText += sDescripcion + '|';
            sText += iCveTipoVacuna.ToString() + '|';
            // Nullable<int>.ToString returns "" when empty, so a null order prints as an empty
            // field rather than throwing.
            sText += iOrden.ToString() + '|';
            sText += sEnfermedad + '|';
            sText += bEstatus.ToString() + '|';
            return sText;
        }

        /// <summary>
        /// Nulls the strings and the order but leaves iCveTipoVacuna and bEstatus as they were;
        /// afterwards an instance with type 3 and status true appends "||3|||True|".
        /// </summary>
        public override void StartNullDto()
        {
            // Goes through the setters, which store null as given, unlike UnidadConvenioDto, whose
            // reset restores empty strings.
            sCveVacuna = null;
            sDescripcion = null;
            iOrden = null;
            sEnfermedad = null;
        }
    }
}
