/*
 * Works out an application's priority type by running up to three UnidadConvenioDao searches in a
 * fixed order, and the first search with a positive count decides the type. The first two searches
 * use the employer-link DTO and the third uses the child DTO. GetPrioridadSolicitud returns the
 * stored type, which stays 0 when no search matches.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionTipoPrioridadSolicitudCmd : AbstractCmd
    {
        AseguradoDto aseguradoDto = new AseguradoDto();
        NinoDto ninoDto = new NinoDto();
        EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        SolicitudDto solicitudDto = new SolicitudDto();
        SalaNinoDto salaNinoDto = new SalaNinoDto();
        List<SalaNinoDto> listSalaNinoDto = new List<SalaNinoDto>();

        /// <summary>
        /// The type is stored as the integer value of a Constants.EPrioridad member, or 0 when no
        /// search matches.
        /// </summary>
        int TipoPrioridadSolicitud;

        public delegate void Alert(string sMensaje);
        public event Alert Alerta;

        public InscripcionTipoPrioridadSolicitudCmd(AseguradoDto asegDto, NinoDto ninDto, EmpresaAseguradoDto empAseguradoDto, SolicitudDto solDto)
        {
            aseguradoDto = asegDto;
            ninoDto = ninDto;
            empAsegDto = empAseguradoDto;
            solicitudDto = solDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionTipoPrioridadSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            Boolean bValid = true;

            return bValid;
        }

        protected override bool PerformOperation()
        {
            Boolean bValid = false;
            UnidadConvenioDao unidadConvenioDao = new UnidadConvenioDao(sqlConnection, sqlTransaction);

            // Reset on each run so that a repeated run with no match does not keep an earlier
            // type.
            TipoPrioridadSolicitud = 0;

            // An agreement-unit match wins over the other two, and the later searches do not run
            // once an earlier one matches.
            if (unidadConvenioDao.SEARCH_TIPO_UNIDADCONVENIO(empAsegDto) > 0)
            {
                TipoPrioridadSolicitud = Convert.ToInt16(Constants.EPrioridad.Sistema);

                bValid = true;
                return bValid;
            }
            else if (unidadConvenioDao.SEARCH_TIPO_MISMOCENTROTRABAJO(empAsegDto) > 0)
            {
                TipoPrioridadSolicitud = Convert.ToInt16(Constants.EPrioridad.MismoCentroTrabajo);

                bValid = true;
                return bValid;
            }
            else if (unidadConvenioDao.SEARCH_TIPO_HERMANOENGUARDERIA(ninoDto) > 0)
            {
                TipoPrioridadSolicitud = Convert.ToInt16(Constants.EPrioridad.HermanoenGuarderia);

                bValid = true;
                return bValid;
            }
            else
                return bValid;
        }

        public int GetPrioridadSolicitud()
        {
            return TipoPrioridadSolicitud;
        }
    }
}
