/*
 * Gathers what is shown for one attendance record: the child's active authorized people and the
 * keys of the people recorded at entry and exit. PerformOperation looks up every person linked to
 * the CURP and keeps those with iCveEstatus 6 through filtrarCredencialActiva. Then, for entry and
 * for exit when its hour string is not empty, it reads the stored person key by date, CURP,
 * sequence number and month of entry. The getters return these results, so they are meaningful
 * only after PerformOperation has run.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Expediente;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobObtenerAsistenciaCmd : AbstractCmd
    {
        private AsistenciaExtendedDto asistenciaDto = null;
        /// <summary>
        /// listCredencialDto and listCredencialDto2 are separate List objects holding the same item
        /// instances, so a change made to an item through one list shows through the other.
        /// </summary>
        List<CredencialExtendedDto> listCredencialDto = null;
        List<CredencialExtendedDto> listCredencialDto2 = null;
        /// <summary>
        /// Stays empty when no entry hour was given or no matching row was found.
        /// </summary>
        private string cvePersonaAutEntrada = "";
        private string cvePersonaAutSalida = "";
        public CtrlPobObtenerAsistenciaCmd(AsistenciaExtendedDto dto)
        {
            this.asistenciaDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobObtenerAsistenciaCmd";
        }

        protected override string GetArgumentString()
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
            bool bResult = true;
            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            CredencialDto credencialDto = new CredencialDto();
            credencialDto.sCURPNino = asistenciaDto.sCURPNino;
            List<CredencialExtendedDto> lista = credencialDao.SEARCH_PERSONAS_BY_CURP(credencialDto);
            filtrarCredencialActiva(lista);

            // Calling Equals requires sHoraEntrada to be non-null; an empty string skips the entry
            // lookup.
            if (!asistenciaDto.sHoraEntrada.Equals(""))
            {
                AsistenciaPersonaAutDao asistenciaPersonaAutDao = new AsistenciaPersonaAutDao(this.sqlConnection, this.sqlTransaction);
                AsistenciaPersonaAutDto asistenciaPersonaAutDto = new AsistenciaPersonaAutDto();
                asistenciaPersonaAutDto.dFecha = asistenciaDto.dFecha;
                asistenciaPersonaAutDto.sCURPNino = asistenciaDto.sCURPNino;
                // Entry uses iSecEntrada as the consecutive number; the exit block below is the
                // same except that it uses iSecSalida.
                asistenciaPersonaAutDto.iConsecutivo = asistenciaDto.iSecEntrada;
                asistenciaPersonaAutDto.sMesIngreso = asistenciaDto.sMesIngreso;
                asistenciaPersonaAutDto = asistenciaPersonaAutDao.GET_CVE_PERSONA_AUT_BY_LLAVE(asistenciaPersonaAutDto);
                // A null result leaves cvePersonaAutEntrada at its empty default.
                if (asistenciaPersonaAutDto != null)
                {
                    cvePersonaAutEntrada = asistenciaPersonaAutDto.sCvePersonaAutorizada;
                }
                else
                {
                }
            }

            // sHoraSalida must also be non-null; an empty string skips the exit lookup.
            if (!asistenciaDto.sHoraSalida.Equals(""))
            {
                AsistenciaPersonaAutDao asistenciaPersonaAutDao = new AsistenciaPersonaAutDao(this.sqlConnection, this.sqlTransaction);
                AsistenciaPersonaAutDto asistenciaPersonaAutDto = new AsistenciaPersonaAutDto();
                asistenciaPersonaAutDto.dFecha = asistenciaDto.dFecha;
                asistenciaPersonaAutDto.sCURPNino = asistenciaDto.sCURPNino;
                asistenciaPersonaAutDto.iConsecutivo = asistenciaDto.iSecSalida;
                asistenciaPersonaAutDto.sMesIngreso = asistenciaDto.sMesIngreso;
                asistenciaPersonaAutDto = asistenciaPersonaAutDao.GET_CVE_PERSONA_AUT_BY_LLAVE(asistenciaPersonaAutDto);
                // A null result leaves cvePersonaAutSalida empty.
                if (asistenciaPersonaAutDto != null)
                {
                    cvePersonaAutSalida = asistenciaPersonaAutDto.sCvePersonaAutorizada;
                }
                else
                {
                }
            }
            return bResult;
        }

        public List<CredencialExtendedDto> GetResult()
        {
            return this.listCredencialDto;
        }
        public List<CredencialExtendedDto> GetResult2()
        {
            return this.listCredencialDto2;
        }

        private void filtrarCredencialActiva(List<CredencialExtendedDto> lista)
        {
            // Both lists are created fresh on each call, so earlier results are discarded.
            this.listCredencialDto = new List<CredencialExtendedDto>();
            this.listCredencialDto2 = new List<CredencialExtendedDto>();

            foreach (CredencialExtendedDto item in lista)
            {
                // Statuses 6, 2 and 6 give two entries in each list.
                if (item.iCveEstatus == 6)
                {
                    this.listCredencialDto.Add(item);
                    this.listCredencialDto2.Add(item);
                }
            }
        }

        public string GetResultCvePersonaAutEntrada()
        {
            return cvePersonaAutEntrada;
        }

        public string GetResultCvePersonaAutSalida()
        {
            return cvePersonaAutSalida;
        }
    }
}
