/*
 * Reads the catalogue of curricular document types through
 * TipoDocumentoCurricularDao.SEARCH_TIPO_DOCUMENTO_CV, outside any transaction, and keeps the list
 * for GetResult. The constructor's DTO takes no part in the query and is used only by
 * GetArgumentString.
 */
using System.Collections.Generic;
using BELDETOR.Framework;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarDoctoCVCmd : AbstractCmd
    {
        private TipoDocumentoCurricularDto tipoDocumentoCurricularDto;
        private List<TipoDocumentoCurricularDto> listTipoDocumentoCurricularDto;

        public PersonalBuscarDoctoCVCmd(TipoDocumentoCurricularDto dto)
        {
            this.tipoDocumentoCurricularDto = dto;
        }

        protected override string GetName()
        {
            return "PersonalBuscarDoctoCVCmd";
        }

        protected override string GetArgumentString()
        {
            return tipoDocumentoCurricularDto.ToString();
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
        /// Returns true only when the catalogue has one or more entries. A zero-length list returns
        /// false, and that list is still the one GetResult returns.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            TipoDocumentoCurricularDao tipoDocumentoCurricularDao = new TipoDocumentoCurricularDao(sqlConnection, sqlTransaction);

            listTipoDocumentoCurricularDto = tipoDocumentoCurricularDao.SEARCH_TIPO_DOCUMENTO_CV();

            if(listTipoDocumentoCurricularDto.Count > 0)
                bResultado = true;
            else
                bResultado = false;

            return bResultado;
        }

        //Método para recibir resultados de la busqueda
        public List<TipoDocumentoCurricularDto> GetResult()
        {
            // Null before PerformOperation runs.
            return listTipoDocumentoCurricularDto;
        }
    }
}
