/*
 * Extends the complementary personal data DTO with a registration action, a report period and a
 * document description. None of these three appear in the serialized line, because ToString
 * returns the base text unchanged.
 */
using System;

namespace BELDETOR.Dto.Personal
{
    public class PersonalDatosComplementariosExtendedDto : PersonalDatosComplementariosDto
    {
        private Int16 iaccionRegistro = 0;      //Accion de registro: 0.- Solo almacenar, 1.- Almacenar y enviar, 2.- Solo enviar      
        private String speriodo = "";           //Periodo solo para reporte      
        private String sdescDocumento = "";

        /// <summary>
        /// Constructor vacio 
        /// </summary>
        public PersonalDatosComplementariosExtendedDto()
            :base()
        {
        }

        /// <summary>
        /// Delegates copying to the base class copy constructor.
        /// </summary>
        public PersonalDatosComplementariosExtendedDto(PersonalDatosComplementariosExtendedDto dto):
            base(dto)
        {            
        }

        //Propiedades
        public Int16 iAccionRegistro
        {
            get { return iaccionRegistro; }
            set { iaccionRegistro = value; }
        }

        public String sPeriodo
        {
            get { return speriodo; }
            set { speriodo = value; }
        }

        public String sDescDocumento
        {
            get { return sdescDocumento; }
            set { sdescDocumento = value; }
        }

        //Sobregarga
        public override string ToString()
        {
            String Trama = "";
            Trama += base.ToString();
            return Trama;
        }
   
        /// <summary>
        /// Nulls the two string fields and then lets the base class reset its own members.
        /// iAccionRegistro is a non-nullable Int16, so it keeps whatever value it had.
        /// </summary>
        public override void StartNullDto()
        {
            sPeriodo = null;
            sDescDocumento = null;
            base.StartNullDto();
        }
    }
}
