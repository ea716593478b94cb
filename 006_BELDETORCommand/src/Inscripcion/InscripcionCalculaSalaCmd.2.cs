/*
 * Computes a child's sala with the query chosen by iParametroCalculaSala (1, 2 or 3). It then runs
 * the baja sala query on the same DTO. For any status other than Inscrito, the inscription date on
 * that DTO is first set to the current time. Both results are read through the getters.
 */
using System;
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Consulta;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;



namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCalculaSalaCmd : AbstractCmd
    {
        private SalaNinoExtendedDto salaNinoExtendedDto;
        
        /// <summary>
        /// Stays null when iParametroCalculaSala is not 1, 2 or 3.
        /// </summary>
        private SalaNinoExtendedDto resultSalaNinoDto;

        /// <summary>
        /// Holds the value returned by GET_CALCULA_SALA_NINO_BAJA, and 0 before PerformOperation
        /// runs.
        /// </summary>
        private long iSalaRegistrada;
        
        public InscripcionCalculaSalaCmd(SalaNinoExtendedDto dto)
        {
            this.salaNinoExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionCalculaSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return this.salaNinoExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// The returned flag is false on every path, so callers have to read the results through
        /// the getters.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool correcto = false;

            SalaNinoDao salaNinoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            if (this.salaNinoExtendedDto.iParametroCalculaSala == 1)
            {
                resultSalaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO(this.salaNinoExtendedDto);
            }
            else if (this.salaNinoExtendedDto.iParametroCalculaSala == 2)
            {
                resultSalaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(this.salaNinoExtendedDto);
            }
            else if (this.salaNinoExtendedDto.iParametroCalculaSala == 3)
            {
                resultSalaNinoDto = salaNinoDao.GET_ULTIMA_SALA_NINO(this.salaNinoExtendedDto);
            }

            // This changes the caller's own DTO, because the field holds the reference that was
            // passed in. It has to happen before the baja query so that the query sees the current
            // date.
            if (this.salaNinoExtendedDto.iCveEstatus != Convert.ToInt16(Constants.EEstatus.Inscrito))
            {
                this.salaNinoExtendedDto.dFechaInscripcion = DateTime.Now;
            }

            this.iSalaRegistrada = salaNinoDao.GET_CALCULA_SALA_NINO_BAJA(this.salaNinoExtendedDto);
            
            return correcto;
        }

        
        public SalaNinoExtendedDto GetResultSalaNino()
        {
            return this.resultSalaNinoDto;
        }

        public long GetResultSalaRegistrada()
        {
            return this.iSalaRegistrada;
        }
    }
}
