/*
 * Loads a child's entry and exit attendance records for the criteria in the given DTO, using two
 * separate AsistenciaDao searches. It then rewrites each record's time from four digits to an
 * HH:mm string. The two lists are returned separately and are null until PerformOperation runs.
 */
using BELDETOR.Framework.Exceptions;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobBuscarEntradaSalidaCmd : AbstractCmd
    {
        private AsistenciaExtendedDto asistenciaExtendedDto;
        private List<AsistenciaExtendedDto> listAsistenciaEntradaDto;
        private List<AsistenciaExtendedDto> listAsistenciaSalidaDto;

        public CtrlPobBuscarEntradaSalidaCmd(AsistenciaExtendedDto dto)
        {
            this.asistenciaExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobBuscarEntradaSalidaCmd";
        }

        protected override string GetArgumentString()
        {
            return asistenciaExtendedDto.ToString();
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
        /// Both searches must return non-null lists, because Count is read on each of them.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag = true;

            AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            listAsistenciaEntradaDto = asistenciaDao.SEARCH_ENTRADAS(asistenciaExtendedDto);
            listAsistenciaSalidaDto = asistenciaDao.SEARCH_SALIDAS(asistenciaExtendedDto);
            if (listAsistenciaEntradaDto.Count > 0)
            {
                foreach (var entradaDto in listAsistenciaEntradaDto)
                {
                    // Turns a four-character time into HH:mm, e.g. 0830 becomes 08:30. An sHora
                    // shorter than four characters makes Substring throw
                    // ArgumentOutOfRangeException.
                    entradaDto.sHora = entradaDto.sHora.Substring(0, 2) + ":" + entradaDto.sHora.Substring(2, 2);
                }
            }

            if (listAsistenciaSalidaDto.Count > 0)
            {
                foreach (var salidaDto in listAsistenciaSalidaDto)
                {
                    // Same HHmm to HH:mm rewrite as for entries, e.g. 1715 becomes 17:15.
                    salidaDto.sHora = salidaDto.sHora.Substring(0, 2) + ":" + salidaDto.sHora.Substring(2, 2);
                }
            }

            return flag;
        }

        public List<AsistenciaExtendedDto> GetResultEntradas()
        {
            return this.listAsistenciaEntradaDto;
        }

        public List<AsistenciaExtendedDto> GetResultSalidas()
        {
            return this.listAsistenciaSalidaDto;
        }
    }
}
