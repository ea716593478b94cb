/*
 * Searches for the detail rows of a modified menu preview that match the DTO given to the
 * constructor, and keeps them for the caller. PerformOperation succeeds only when at least one row
 * is found, so an empty search is reported as failure while GetResult still returns the empty
 * list.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
{
    public class PlacaBuscarMenuModificadoCmd : AbstractCmd
    {
        private Pca_MinutaDesarrollada_DetalleDto Pca_MinutaDesarrollada_DetalleDto;
        private List<Pca_MinutaDesarrollada_DetalleDto> listPcaMinutaDesarrolladaDetalle; 

        public PlacaBuscarMenuModificadoCmd(Pca_MinutaDesarrollada_DetalleDto dto)
        {
            Pca_MinutaDesarrollada_DetalleDto = dto;
            bIsEncrypted = true;
        }
         
        protected override string GetName()
        {
            return "PlacaBuscarMenuModificadoCmd";
        }

        protected override string GetArgumentString()
        {
            return Pca_MinutaDesarrollada_DetalleDto.ToString();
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
            var result = false;
            Pca_MinutaDesarrollada_DetalleDao detalleDao = new Pca_MinutaDesarrollada_DetalleDao(sqlConnection, sqlTransaction);
            listPcaMinutaDesarrolladaDetalle = detalleDao.SEARCH_PREVIEW_MENU_MODIFICADO(Pca_MinutaDesarrollada_DetalleDto);
            // Count is read directly, so this relies on the DAO returning a list, possibly empty,
            // rather than null; one or more rows gives true and zero rows gives false.
            if (listPcaMinutaDesarrolladaDetalle.Count > 0)
                result = true;
            else result = false;
            return result;
        }

        public List<Pca_MinutaDesarrollada_DetalleDto> GetResult()
        {
            return listPcaMinutaDesarrolladaDetalle;
        }
    }
}
