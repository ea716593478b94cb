/*
 * Loads insured people from a report query, then for each one queries the children matching its
 * sNSS and writes their names into that person's sNombreNino. PerformOperation runs the insured
 * query before the child loop because the loop walks the list that query fills; no transaction is
 * used. Callers read the results through the getters after the run.
 */
using System.Collections.Generic;
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteMadreDRARONOCmd : AbstractCmd
    {

        private AseguradoDto aseguradoDto = new AseguradoDto();
        private NinoDto ninoDto = new NinoDto();
        /// <summary>
        /// Filled by ReporteAsegurado; NinoAsegurado then updates each entry in place, so
        /// GetResultAsegurado returns the rows with the children's names added.
        /// </summary>
        private List<AseguradoExtendedDto> listResultAseguradoExtendedDto = new List<AseguradoExtendedDto>();
        /// <summary>
        /// Replaced on every loop pass, so after a run it holds only the children found for the
        /// last insured person processed.
        /// </summary>
        private List<NinoDto> listResultNinoDto = new List<NinoDto>();
        /// <summary>
        /// Stays null until the loop body runs once; with no insured rows, GetNinosAsegurado
        /// returns null.
        /// </summary>
        string ninos;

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
            bool bIsSuccessful = false;

            if (this.ReporteAsegurado())
            {
                if (this.NinoAsegurado())
                {
                    bIsSuccessful = true;
                }
            }


            return bIsSuccessful;
        }

        private bool ReporteAsegurado()
        {
            bool bIsSuccessful = false;

            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

            listResultAseguradoExtendedDto = aseguradoDao.SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO();

            bIsSuccessful = true;

            return bIsSuccessful;
        }

        private bool NinoAsegurado()
        {
            bool bIsSuccessful = false;

            NinoDao aseguradoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto ninoDto;

            foreach (AseguradoExtendedDto asegurado in listResultAseguradoExtendedDto)
            {
                ninoDto = new NinoDto();
                ninoDto.sNSS = asegurado.sNSS;
                listResultNinoDto = aseguradoDao.SEARCH_NINO_REPORTE_MADRE_DRARONO(ninoDto);

                // Reset for each person so names do not carry over from the previous one.
                ninos = "";
                foreach (NinoDto nino in listResultNinoDto)
                {
                    // Each child adds trimmed first name, both surnames and a period plus space;
                    // two children give "A B C. D E F. ", trailing space included.
                    ninos = ninos + nino.sNombre.Trim() + " " + nino.sApellidoPaterno.Trim() + " " + nino.sApellidoMaterno.Trim() + ". ";
                }
                // The text is also left in the ninos field, so GetNinosAsegurado returns the value
                // for the last person only.
                asegurado.sNombreNino = ninos;
            }



            bIsSuccessful = true;

            return bIsSuccessful;
        }

        public List<AseguradoExtendedDto> GetResultAsegurado()
        {
            return this.listResultAseguradoExtendedDto;
        }

        public List<NinoDto> GetResultNinoAsegurado()
        {
            return this.listResultNinoDto;
        }

        public string GetNinosAsegurado()
        {
            return this.ninos;
        }

    }
}
