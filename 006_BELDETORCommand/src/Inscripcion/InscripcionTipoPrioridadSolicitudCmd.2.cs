/*
 * Decides the priority type of an enrolment request by running up to three counting searches on
 * UnidadConvenioDao in a fixed order and keeping the first one that finds any row. The unit
 * agreement and same work centre checks use the company-insured dto, and the sibling check uses
 * the child dto. The chosen value is read afterwards with GetPrioridadSolicitud, and it is 0 when
 * no search matches.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Correo;
using System.Data.SqlClient;
using BELDETOR.Dao.Correo;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dao.BajasGenerales;
using BELDETOR.Dao.Catalogo;
using BELDETOR.Dto.Catalogo;

namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Clase AbstractCmd de InscripcionTipoPrioridadSolicitudCmd
    /// Encargada del tipo de prioridad de una solicitud
    /// </summary>
    public class InscripcionTipoPrioridadSolicitudCmd : AbstractCmd
    {

        public delegate void Alert(string sMensaje);
        public event Alert Alerta;

        /// <summary>
        /// Holds the priority as an int. PerformOperation resets it to 0 before searching, so
        /// running the command twice does not keep the earlier value.
        /// </summary>
        int TipoPrioridadSolicitud; 
        
        AseguradoDto aseguradoDto = new AseguradoDto();
        NinoDto ninoDto = new NinoDto();
        EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        SolicitudDto solicitudDto = new SolicitudDto();
        SalaNinoDto salaNinoDto = new SalaNinoDto();
        List<SalaNinoDto> listSalaNinoDto = new List<SalaNinoDto>();
                

        public InscripcionTipoPrioridadSolicitudCmd(AseguradoDto asegDto, NinoDto ninDto, 
                                                    EmpresaAseguradoDto empAseguradoDto, SolicitudDto solDto)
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
            bool bResultado = true;
            return bResultado;
        }

        protected override bool PerformOperation()
        {
            bool bResultado = false;
            UnidadConvenioDao unidadconvenioDao = new UnidadConvenioDao(sqlConnection, sqlTransaction);

            TipoPrioridadSolicitud = 0;

            // The order of these checks sets precedence. If the unit agreement count is 0 and the
            // same work centre count is 2, the result is MismoCentroTrabajo and the sibling search
            // never runs.
            if (unidadconvenioDao.SEARCH_TIPO_UNIDADCONVENIO(empAsegDto) > 0)
            {
                // The enum value is converted to Int16 and widened into the int field.
                TipoPrioridadSolicitud = Convert.ToInt16(Constants.EPrioridad.UnidadConvenio);
                bResultado = true;
                return bResultado;
            }

            else if (unidadconvenioDao.SEARCH_TIPO_MISMOCENTROTRABAJO(empAsegDto) > 0)
            {
                TipoPrioridadSolicitud = Convert.ToInt16(Constants.EPrioridad.MismoCentroTrabajo);
                bResultado = true;
                return bResultado;
            }

            else if (unidadconvenioDao.SEARCH_TIPO_HERMANOENGUARDERIA(ninoDto) > 0)
            {
                // Reached only when both earlier counts are 0. If this count is also 0, the method
                // returns false and the priority stays 0.
                TipoPrioridadSolicitud = Convert.ToInt16(Constants.EPrioridad.Hermano);
                bResultado = true;
                return bResultado;

            }return bResultado;
        }

        public int GetPrioridadSolicitud()
        {
            return TipoPrioridadSolicitud;
        }
    }
}
