/*
 * Builds a report list of insured records and fills each record's sNombreNino with the names of
 * the children linked to it. PerformOperation loads the insured list through AseguradoDao first,
 * then NinoAsegurado queries NinoDao once per record by sNSS and joins the trimmed names. Callers
 * read the results through the getters afterwards. Only the insured list holds every record: the
 * child list and the names string keep the state of the last record processed.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteMadreDRARONOCmd : AbstractCmd
    {
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private NinoDto ninoDto = new NinoDto();
        /// <summary>
        /// Scratch buffer reset for each insured record, so after the run it holds only the last
        /// record's names.
        /// </summary>
        private string ninos;

        private List<AseguradoExtendedDto> listResultAseguradoExtendedDto = new List<AseguradoExtendedDto>();
        private List<NinoDto> listResultNinoDto = new List<NinoDto>();


        public CtrlPobGeneraReporteMadreDRARONOCmd(AseguradoDto dto)
        {
            this.aseguradoDto = dto;
            this.bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "CtrlPobGeneraReporteMadreDRARONOCmd";
        }
        protected override string GetArgumentString()
        {
            return this.aseguradoDto.ToString();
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

            bool respuesta = false;

            // Order matters: NinoAsegurado walks the list ReporteAsegurado loads, so if run first
            // it would iterate the initial empty list and attach nothing.
            if (this.ReporteAsegurado())
            {
                if (this.NinoAsegurado())
                {
                    respuesta = true;
                }
            }

            return respuesta;
        }

        private bool ReporteAsegurado()
        {
            bool respuesta = false;

            AseguradoDao aseguraDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            this.listResultAseguradoExtendedDto = aseguraDao.SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO();

            respuesta = true;

            return respuesta;
        }

        private bool NinoAsegurado()
        {
            bool respuesta = false;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

            foreach (AseguradoExtendedDto dto in listResultAseguradoExtendedDto)
            {
                ninoDto = new NinoDto();
                ninoDto.sNSS = dto.sNSS;

                this.listResultNinoDto = ninoDao.SEARCH_NINO_REPORTE_MADRE_DRARONO(ninoDto);
                this.ninos = "";

                foreach (NinoDto niDto in listResultNinoDto)
                {
                    // Each child appends sNombre, sApellidoPaterno and sApellidoMaterno, each
                    // trimmed and followed by a space, so two children give "A B C D E F " with a
                    // trailing space. A record with no children keeps the empty string.
                    this.ninos = this.ninos + niDto.sNombre.Trim() + " " + niDto.sApellidoPaterno.Trim() + " " + niDto.sApellidoMaterno.Trim() + " ";
                }
                // Writes into the object held by the loaded list, so GetResultAsegurado returns
                // the records with their names already set.
                dto.sNombreNino = this.ninos;
            }

            respuesta = true;
            return respuesta;
        }

        public List<AseguradoExtendedDto> GetResultAsegurado()
        {
            return listResultAseguradoExtendedDto;
        }

        public List<NinoDto> GetResultNinoAsegurado()
        {
            return listResultNinoDto;
        }

        public string GetNinosAsegurado()
        {
            return this.ninos;
        }
    }
}
