/*
 * Computes the sala a child falls into from the caller's SalaNinoExtendedDto, choosing the
 * SalaNinoDao calculation by iParametroCalculaSala. For the status
 * VigenciaConDeficienciasDocumentalConGuarderia it also asks GET_CALCULA_SALA_NINO_BAJA for a
 * numeric value, kept in iSalaRegistrada. Both results are read back through the getters after
 * PerformOperation.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCalculaSalaCmd : AbstractCmd
    {
        SalaNinoExtendedDto salaNinoExtendedDto;
        SalaNinoExtendedDto resultSalaNinoDto;
        /// <summary>
        /// Stays 0 unless the status branch runs, so callers get 0 for every other status.
        /// </summary>
        long iSalaRegistrada;

        public InscripcionCalculaSalaCmd(SalaNinoExtendedDto dto)
        {
            salaNinoExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionCalculaSalaCmd";
        }

        protected override String GetArgumentString()
        {
            return salaNinoExtendedDto.ToString();
        }

        protected override Boolean IsTransactional()
        {



            return false;
        }

        protected override Boolean IsValidInput()
        {



            return true;
        }

        protected override Boolean PerformOperation()
        {

            bool bResult = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            if (salaNinoExtendedDto.iCveEstatus != Convert.ToInt16(Framework.Util.Constants.EEstatus.VigenciaConDeficienciasDocumentalConGuarderia))
            {
                
                // Mode 1 or 3 uses the plain calculation and mode 2 the solicitud variant; any
                // other value leaves resultSalaNinoDto null.
                if(salaNinoExtendedDto.iParametroCalculaSala == 1 || salaNinoExtendedDto.iParametroCalculaSala == 3) 
                {
                    resultSalaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO(salaNinoExtendedDto);
                }
                else if(salaNinoExtendedDto.iParametroCalculaSala == 2)
                {
                    resultSalaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(salaNinoExtendedDto);
                }
                

            }
            else 
            {
                // Same mode selection as the other branch.
                if (salaNinoExtendedDto.iParametroCalculaSala == 1 || salaNinoExtendedDto.iParametroCalculaSala == 3)
                {
                    resultSalaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO(salaNinoExtendedDto);
                }
                else if (salaNinoExtendedDto.iParametroCalculaSala == 2)
                {
                    resultSalaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(salaNinoExtendedDto);
                }

                // Runs for this status whatever the mode, even when no calculation was selected.
                iSalaRegistrada = salaNinoDao.GET_CALCULA_SALA_NINO_BAJA(salaNinoExtendedDto);            
            }

            return bResult;
        }

        /// <summary>
        /// Null when no calculation mode matched or the DAO found nothing.
        /// </summary>
        public SalaNinoExtendedDto GetResultSalaNino() 
        {
            return resultSalaNinoDto;
        }

        public long GetResultSalaRegistrada() 
        {
            return iSalaRegistrada;        
        }


    }
}
