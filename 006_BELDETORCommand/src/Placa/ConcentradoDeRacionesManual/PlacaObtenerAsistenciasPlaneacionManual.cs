/*
 * For one ration concentrate key, loads the diet regime rows returned by
 * READ_ASISTENCIAS_PLANEACION_MANUAL and keeps them for GetResult. The command succeeds only when
 * that list has at least one entry.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.ConcentradoDeRacionesManual
{
    public class PlacaObtenerAsistenciasPlaneacionManual : AbstractCmd
    {
        private readonly int _iCveConcentradoRaciones;
        /// <summary>
        /// Holds extended regime DTOs; null before PerformOperation runs.
        /// </summary>
        private List<Pca_CatRegimenAlimenticioExtendedDto> _listaRegimenesAlimenticios;

        public PlacaObtenerAsistenciasPlaneacionManual(int iCveConcentradoRaciones)
        {
            _iCveConcentradoRaciones = iCveConcentradoRaciones;
            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaObtenerAsistenciasPlaneacionManual";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => _iCveConcentradoRaciones.ToString();

        protected override bool PerformOperation()
        {
            var pca_CatRegimenAlimenticioDao = new Pca_CatRegimenAlimenticioDao(sqlConnection, sqlTransaction);

            _listaRegimenesAlimenticios = pca_CatRegimenAlimenticioDao.READ_ASISTENCIAS_PLANEACION_MANUAL(_iCveConcentradoRaciones);
            // An empty list turns into a failed command, even though the query ran and GetResult
            // returns the empty list.
            bool blnRetorno = _listaRegimenesAlimenticios.Count > 0 ? true : false;

            return blnRetorno;
        }

        public List<Pca_CatRegimenAlimenticioExtendedDto> GetResult() => _listaRegimenesAlimenticios;
    }
}
