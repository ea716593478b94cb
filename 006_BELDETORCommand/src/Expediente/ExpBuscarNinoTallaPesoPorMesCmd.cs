/*
 * Loads NinoTallaPesoExtendedDto rows with SEARCH_NINO_TALLA_PESO_POR_MES and turns their numeric
 * nPeso and nTalla into display strings. formatFields runs right after the search because it walks
 * listNinoTallaPesoDto, which is null until then.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarNinoTallaPesoPorMesCmd : AbstractCmd
    {
        List<NinoTallaPesoExtendedDto> listNinoTallaPesoDto;
        NinoTallaPesoExtendedDto ninoTallaPesoDto;

        public ExpBuscarNinoTallaPesoPorMesCmd(NinoTallaPesoExtendedDto dto)
        {
            this.ninoTallaPesoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarNinoTallaPesoPorMesCmd";
        }

        protected override string GetArgumentString()
        {
            return this.ninoTallaPesoDto.ToString();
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
            Boolean x = true;

            NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(this.sqlConnection, this.sqlTransaction);
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

            listNinoTallaPesoDto = ninoTallaPesoDao.SEARCH_NINO_TALLA_PESO_POR_MES(ninoTallaPesoDto);
            
            formatFields();

            return x;
        }

        /// <summary>
        /// Returns the same row objects that formatFields updated in place.
        /// </summary>
        public List<NinoTallaPesoExtendedDto> GetResult()
        {
            return this.listNinoTallaPesoDto;
        }

        /// <summary>
        /// A value of -1 becomes an empty string, and any other value is written with ToString. For
        /// example, nTalla 85 becomes "85" and nPeso -1 becomes "". The two fields are handled
        /// independently, so one row can have one blank and one filled.
        /// </summary>
        public void formatFields()
        {
            foreach (NinoTallaPesoExtendedDto dto in listNinoTallaPesoDto)
            {
                if (dto.nPeso == -1)
                    dto.sPeso = "";
                else
                    dto.sPeso = dto.nPeso.ToString();

                if (dto.nTalla == -1)
                    dto.sTalla = "";
                else
                    dto.sTalla = dto.nTalla.ToString();
            }
        }

     }
}
