/*
 * Adds three strings to the inherited DiscapacidadesNinoDto: sCveDelegacion, sCveNumeroUnidad and
 * sMesConsulta, each starting empty. The copy constructor hands dto to the base copy constructor
 * before copying these three. ToString appends them after the base text as '|'-ended columns, and
 * StartNullDto sets them to null before delegating to the base.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    public class DiscapacidadNinoExtendedDto : DiscapacidadesNinoDto
    {
        private String scvedelegacion = "";
        private String scvenumerounidad = "";
        private String smesconsulta = "";

        public DiscapacidadNinoExtendedDto()
        {
        }

        /// <summary>
        /// A null dto ends in a NullReferenceException at the latest when its fields are read.
        /// </summary>
        public DiscapacidadNinoExtendedDto(DiscapacidadNinoExtendedDto dto) : base(dto)
        {
            this.scvedelegacion = dto.scvedelegacion;
            this.scvenumerounidad = dto.scvenumerounidad;
            this.smesconsulta = dto.smesconsulta;
        }

        public System.String sCveDelegacion
        {
            get
            {
                return this.scvedelegacion;
            }
            set
            {
                this.scvedelegacion = value;
            }

        }
        public System.String sCveNumeroUnidad
        {
            get
            {
                return this.scvenumerounidad;
            }
            set
            {
                this.scvenumerounidad = value;
            }

        }
        public System.String sMesConsulta
        {
            get
            {
                return this.smesconsulta;
            }
            set
            {
                this.smesconsulta = value;
            }

        }

        //METODOS

        public override System.String ToString()
        {

            string svalue = "";
            svalue += base.ToString();
            // Null values print as empty columns, so after StartNullDto the text ends with three
            // bare '|' characters.
            svalue = svalue + this.sCveDelegacion + '|';
            svalue = svalue + this.sCveNumeroUnidad + '|';
            svalue = svalue + this.sMesConsulta + '|';
            return svalue;

        }

        public override void StartNullDto()
        {
            this.sCveDelegacion = null;
            this.sCveNumeroUnidad = null;
            this.sMesConsulta = null;
            base.StartNullDto();

        }


    }
}
