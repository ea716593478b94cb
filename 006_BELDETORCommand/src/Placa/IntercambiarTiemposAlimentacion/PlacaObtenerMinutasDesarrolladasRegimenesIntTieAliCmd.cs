/*
 * Loads every row that READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA returns, without filtering, then
 * loads the diet regime catalogue and keeps only part of it. Both DAOs share the command's
 * inherited connection and transaction, and the command needs no input. The two getters return the
 * lists, and each gives null before PerformOperation has run.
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
            return string.Empty;
        }

        protected override bool PerformOperation()
        {
            var pca_minutaDesarrolladaDao = new Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction);
            var pca_catRegAlimDao = new Pca_CatRegimenAlimenticioDao(sqlConnection, sqlTransaction);
            _listaMinutasDesarrolladas = pca_minutaDesarrolladaDao.READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA();
            // A regime is kept when its key is at least the integer value of ALIMENTOS_BASICOS, so
            // the regime with that key stays and every regime with a lower key is dropped. ToList
            // makes a new list, and an empty catalogue gives an empty list.
            _listaRegimenesAlimenticios = pca_catRegAlimDao.READ_REGIMENES_ALIMENTICIOS().Where(ra => ra.iCveCatRegimenAlimenticio >= Convert.ToInt32(Constants.EPca_CatRegimenAlimenticio.ALIMENTOS_BASICOS)).ToList();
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
