/*
 * Collects what an attendance screen needs for a child. It loads the child's credentials by CURP
 * and keeps the active ones, those with status 6. Then it resolves which authorized person was
 * recorded for the entry and for the exit. Each lookup uses AsistenciaPersonaAutDao with the date,
 * CURP, admission month and the entry or exit sequence number from the input DTO. Results are read
 * through the getters after PerformOperation.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobObtenerAsistenciaCmd : AbstractCmd
    {
        AsistenciaExtendedDto asistenciaDto;
        List<CredencialExtendedDto> listCredencialDto;
        List<CredencialExtendedDto> listCredencialDto2;

        /// <summary>
        /// Both keys stay empty when the matching hour is blank or the DAO finds no row, so callers
        /// see "" instead of null.
        /// </summary>
        String cvePersonaAutEntrada = "";
        String cvePersonaAutSalida = "";

        public CtrlPobObtenerAsistenciaCmd(AsistenciaExtendedDto dto)
        {
            this.asistenciaDto = dto;

            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobObtenerAsistenciaCmd";
        }

        protected override String GetArgumentString()
        {
            return asistenciaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool result = true;
            CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
            CredencialDto credencialDto = new CredencialDto();
            credencialDto.sCURPNino = asistenciaDto.sCURPNino;

            List<CredencialExtendedDto> listCredencialDtoTemp = credencialDao.SEARCH_PERSONAS_BY_CURP(credencialDto);

            // Must run before the getters are used, since it creates both credential lists.
            filtrarCredencialActiva(listCredencialDtoTemp);

            // sHoraEntrada is compared with Equals, so a null value throws here. An empty string
            // means no entry was recorded and skips the lookup.
            if (!asistenciaDto.sHoraEntrada.Equals(""))
            {
                AsistenciaPersonaAutDao asistenciaPersonaAutDao = new AsistenciaPersonaAutDao(sqlConnection, sqlTransaction);
                AsistenciaPersonaAutDto asistenciaPersonaAutDto = new AsistenciaPersonaAutDto();

                asistenciaPersonaAutDto.dFecha = asistenciaDto.dFecha;
                asistenciaPersonaAutDto.sCURPNino = asistenciaDto.sCURPNino;
                // iSecEntrada picks the entry record. The exit block below is the same except that
                // it uses iSecSalida.
                asistenciaPersonaAutDto.iConsecutivo = asistenciaDto.iSecEntrada;
                asistenciaPersonaAutDto.sMesIngreso = asistenciaDto.sMesIngreso;

                asistenciaPersonaAutDto = asistenciaPersonaAutDao.GET_CVE_PERSONA_AUT_BY_LLAVE(asistenciaPersonaAutDto);

                if (asistenciaPersonaAutDto != null)
                {
                    cvePersonaAutEntrada = asistenciaPersonaAutDto.sCvePersonaAutorizada;
                }
                else
                {
                    //'ERROR AL OBTENER LA CREDENCIAL
                }
            }

            if (!asistenciaDto.sHoraSalida.Equals(""))
            {
                AsistenciaPersonaAutDao asistenciaPersonaAutDao = new AsistenciaPersonaAutDao(sqlConnection, sqlTransaction);
                AsistenciaPersonaAutDto asistenciaPersonaAutDto = new AsistenciaPersonaAutDto();

                asistenciaPersonaAutDto.dFecha = asistenciaDto.dFecha;
                asistenciaPersonaAutDto.sCURPNino = asistenciaDto.sCURPNino;
                asistenciaPersonaAutDto.iConsecutivo = asistenciaDto.iSecSalida;
                asistenciaPersonaAutDto.sMesIngreso = asistenciaDto.sMesIngreso;

                asistenciaPersonaAutDto = asistenciaPersonaAutDao.GET_CVE_PERSONA_AUT_BY_LLAVE(asistenciaPersonaAutDto);

                if (asistenciaPersonaAutDto != null)
                {
                    cvePersonaAutSalida = asistenciaPersonaAutDto.sCvePersonaAutorizada;
                }
                else
                {
                    //'ERROR AL OBTENER LA CREDENCIAL
                }
            
            }
                
            return result;
        }

        public List<CredencialExtendedDto> GetResult()
        {
            return listCredencialDto;
        }

        public List<CredencialExtendedDto> GetResult2()
        {
            return this.listCredencialDto2;
        }

        /// <summary>
        /// Rebuilds both lists from scratch on every call and adds each credential with status 6 to
        /// both, so the two lists always hold the same items in the same order.
        /// </summary>
        private void filtrarCredencialActiva(List<CredencialExtendedDto> lista)
        {
            
                listCredencialDto = new List<CredencialExtendedDto>();
                listCredencialDto2 = new List<CredencialExtendedDto>();

                foreach (CredencialExtendedDto dto in lista)
                {
                    if(dto.iCveEstatus == 6)
                    {
                        listCredencialDto.Add(dto);
                        listCredencialDto2.Add(dto);
                    }
                }    

        }

        public String GetResultCvePersonaAutEntrada()
        {
            return this.cvePersonaAutEntrada;
        }

        public String GetResultCvePersonaAutSalida()
        {
            return this.cvePersonaAutSalida;
        }
    }
}
