/*
 * Produces today's hydration presentation rows for the filter DTO, recomputing them when the
 * stored copy is from an earlier day or missing. PerformOperation reads the stored rows. If their
 * update date is before today, it deletes them and calls CalcularHidratacion, which computes,
 * inserts and re-reads fresh rows. It then multiplies each row's quantity by its bottle-plus-cup
 * count and reads the non-working-day figure for the current date. Both results stay in fields for
 * the two getters, and the helpers all work on the shared listPcaPresentacionHidratacion.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaBuscarHidratacionCmd : AbstractCmd
    {
        private Pca_PresentacionHidratacionDto Pca_PresentacionHidratacion;
        private List<Pca_PresentacionHidratacionExtendedDto> listPcaPresentacionHidratacion;
        /// <summary>
        /// Holds the number GET_DIA_NO_LABORABLE_DEL_AÑO returns for the current date. It stays 0
        /// until PerformOperation runs.
        /// </summary>
        private int iDiaLaboradoGuarderia = 0;

        public PlacaBuscarHidratacionCmd(Pca_PresentacionHidratacionDto dto)
        {
            this.Pca_PresentacionHidratacion = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaBuscarHidratacionCmd";
        }

        protected override string GetArgumentString()
        {
            return Pca_PresentacionHidratacion.ToString();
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
            bool bResultado = false;
            Pca_PresentacionHidratacionDao pca_PresentacionHidratacionDao = new Pca_PresentacionHidratacionDao(sqlConnection, sqlTransaction);

            listPcaPresentacionHidratacion = pca_PresentacionHidratacionDao.SEARCH_HIDRATACION(Pca_PresentacionHidratacion);

            if (listPcaPresentacionHidratacion.Count > 0)
            {
                // Only the first row's dActualizacion is examined, and both dates go through the
                // short-date string to drop the time. For example, an update at 23:59 yesterday
                // against 08:00 today compares as yesterday < today, so the rows are rebuilt.
                DateTime dFechaActualizacion = Convert.ToDateTime(listPcaPresentacionHidratacion.First().dActualizacion.ToShortDateString());
                DateTime dFechaActual = Convert.ToDateTime(DateTime.Now.ToShortDateString());

                if (dFechaActualizacion < dFechaActual)
                {
                    // Existing rows for the filter are deleted first so that CalcularHidratacion's
                    // inserts do not add to yesterday's set.
                    pca_PresentacionHidratacionDao.DELETE_HIDRATACION(Pca_PresentacionHidratacion);
                    CalcularHidratacion();
                }
            }
            // Checked after the refresh block, so a list that was empty at first, or still empty
            // after a recompute, triggers CalcularHidratacion.
            if (listPcaPresentacionHidratacion.Count == 0)
            {
                CalcularHidratacion();
            }

            // Totals and the day count are computed on whichever list is current, whether cached
            // or freshly built.
            CalcularCantidadTotal();
            ObtenerDiaLaboradoGuarderia();

            return bResultado;
        }

        /// <summary>
        /// SEARCH_CALCULAR_HIDRATACION returns computed rows, and each one is inserted.
        /// SEARCH_HIDRATACION then reads them back, so the field holds exactly what the table now
        /// contains.
        /// </summary>
        private void CalcularHidratacion()
        {
            Pca_PresentacionHidratacionDao pca_PresentacionHidratacionDao = new Pca_PresentacionHidratacionDao(sqlConnection, sqlTransaction);

            listPcaPresentacionHidratacion = pca_PresentacionHidratacionDao.SEARCH_CALCULAR_HIDRATACION(Pca_PresentacionHidratacion);
            // Inside this loop the name Pca_PresentacionHidratacion refers to each computed row
            // and hides the field. After the loop it refers to the filter field again.
            foreach (Pca_PresentacionHidratacionDto Pca_PresentacionHidratacion in listPcaPresentacionHidratacion)
            {
                pca_PresentacionHidratacionDao.INSERT_HIDRATACION(Pca_PresentacionHidratacion);
            }

            listPcaPresentacionHidratacion = pca_PresentacionHidratacionDao.SEARCH_HIDRATACION(Pca_PresentacionHidratacion);
        }

        private void CalcularCantidadTotal()
        {
            foreach (Pca_PresentacionHidratacionExtendedDto Pca_PresentacionHidratacion in listPcaPresentacionHidratacion)
            {
                // The total is the quantity times the sum of bottles and cups. For example,
                // nCantidad 120 with 3 bottles and 2 cups gives 120 × 5 = 600. The value is set
                // only in memory and not written back.
                Pca_PresentacionHidratacion.nCantidadTotal = Pca_PresentacionHidratacion.nCantidad * (Pca_PresentacionHidratacion.iNumeroBiberones + Pca_PresentacionHidratacion.iNumeroTazas);
            }
        }

        private void ObtenerDiaLaboradoGuarderia()
        {
            DiaNoLaborableDto diaNoLaborableDto = new DiaNoLaborableDto();
            DiaNoLaborableDao diaNoLaborableDao = new DiaNoLaborableDao(sqlConnection, sqlTransaction);
            // DateTime.Now is passed with its time of day; the DAO receives the full timestamp.
            diaNoLaborableDto.dFechaProgramada = DateTime.Now;

            iDiaLaboradoGuarderia = diaNoLaborableDao.GET_DIA_NO_LABORABLE_DEL_AÑO(diaNoLaborableDto);
        }

        public List<Pca_PresentacionHidratacionExtendedDto> GetResultHidratacion()
        {
            return listPcaPresentacionHidratacion;
        }

        /// <summary>
        /// Returns 0 if PerformOperation has not run.
        /// </summary>
        public int GetResultDiaLaboradoGuarderia()
        {
            return iDiaLaboradoGuarderia;
        }
    }
}
