/*
 * Loads two lists in one PerformOperation: the developed minutas from
 * READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA, and the dietary regimes cut down to those whose key
 * is at or above a threshold constant. Both reads share the inherited connection and transaction.
 * Afterwards each list has its own getter; before PerformOperation runs, both getters return null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
{
    public class PlacaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd : AbstractCmd
    {
        private List<Pca_MinutaDesarrolladaDto> _listaMinutasDesarrolladas;
        private List<Pca_CatRegimenAlimenticioDto> _listaRegimenesAlimenticios;

        public PlacaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return String.Empty;
        }

        protected override bool PerformOperation()
        {
            var minutaDesarrolladaDao = new Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction);
            var regimenAlimenticioDao = new Pca_CatRegimenAlimenticioDao(sqlConnection, sqlTransaction);

            _listaMinutasDesarrolladas = minutaDesarrolladaDao.READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA();
            // Convert.ToInt32 turns the enum constant into its underlying number, and the filter
            // keeps keys greater than or equal to it: with a threshold of k, a regime keyed k is
            // kept and one keyed k-1 is dropped.
            _listaRegimenesAlimenticios = regimenAlimenticioDao.READ_REGIMENES_ALIMENTICIOS().Where(ra => ra.iCveCatRegimenAlimenticio >= Convert.ToInt32(Constants.EPca_CatRegimenAlimenticio.NocturnaCenaVal)).ToList();
            return true;
        }

        public List<Pca_MinutaDesarrolladaDto> GetResultMinutasDesarrolladas()
        {
            return _listaMinutasDesarrolladas;
        }

        public List<Pca_CatRegimenAlimenticioDto> GetResultRegimenesAlimenticios()
        {
            return _listaRegimenesAlimenticios;
        }
    }
}
