/*
 * Looks up insured persons that match the caller's AseguradoDto. For each one found, it appends to
 * that person's sNinosDependientes text the names of the NinoDto records linked to its NSS with
 * status 3. PerformOperation calls BuscarNinoByNSSEstatus only when BuscarAsegurado found rows,
 * because the second step walks listAseguradoDto. The enriched list is read afterwards through
 * GetResultAseguardos.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarAseguradosCmd : AbstractCmd
    {
        AseguradoDto aseguradoDto;
        List<AseguradoExtendedDto> listAseguradoDto;
        List<NinoDto> listNinoDto;

        public ExpBuscarAseguradosCmd(AseguradoDto dto)
        {
            this.aseguradoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarAseguradosCmd";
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
            // The command reports true even when no insured person matches, so callers tell the
            // cases apart by the size of the returned list.
            Boolean x = true;

            if (BuscarAsegurado())
            {
                BuscarNinoByNSSEstatus();
            }

            return x;
        }

        private bool BuscarAsegurado()
        {
            bool x = false;

            AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            listAseguradoDto = aseguradoDao.SEARCH_ASEGURADOS(aseguradoDto);

            if (listAseguradoDto.Count > 0)
            {
                x = true;
            }
            else
            {
                x = false;
            }

            return x;
        }

        private bool BuscarNinoByNSSEstatus()
        {
            bool x = true;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

            // Each insured row gets its own NSS-and-status filter. listNinoDto is overwritten on
            // every pass, so afterwards it holds only the last row's matches.
            foreach (AseguradoExtendedDto dto in listAseguradoDto)
            {

                NinoDto item = new NinoDto();
                item.sNSS = dto.sNSS;
                item.siCveEstatus = 3;//ACTIVO
                listNinoDto = ninoDao.SEARCH_NINO_BY_NSS_ESTATUS(item);

                if (listNinoDto.Count > 0)
                {
                    foreach (NinoDto itemNinoDto in listNinoDto)
                    {
                        // Each match adds one line: sApellidoPaterno, sApellidoMaterno and
                        // sNombre, each trimmed, joined by single spaces and ending in a newline.
                        // Two matches therefore give two lines. Trim needs every one of these
                        // fields to be non-null.
                        dto.sNinosDependientes = dto.sNinosDependientes 
                            + itemNinoDto.sApellidoPaterno.Trim() + " " + itemNinoDto.sApellidoMaterno.Trim() + " " + itemNinoDto.sNombre.Trim() + "\n";
                    }
                }
            }

            return x;
        }

        public List<AseguradoExtendedDto> GetResultAseguardos()
        {
            return this.listAseguradoDto;
        }
    }
}
