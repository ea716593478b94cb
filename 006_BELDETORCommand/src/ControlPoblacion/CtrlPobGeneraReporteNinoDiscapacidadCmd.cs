/*
 * Builds a disability report for children: it fetches report rows for the given filter, adds each
 * numeric column of those rows into one totals row, then looks up a locality record and matching
 * delegation entries. PerformOperation runs the three steps in order and stops at the first that
 * returns false, though each step returns true once its query completes. The constructor's three
 * DTOs are the query inputs; rows, totals, locality and delegations are read back through four
 * getters after the run.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteNinoDiscapacidadCmd : AbstractCmd
    {
        /// <summary>
        /// Filter passed to the report query and used for the log argument string.
        /// </summary>
        DiscapacidadNinoExtendedDto discapacidadNinoExtDto = new DiscapacidadNinoExtendedDto();
        /// <summary>
        /// Key for the locality lookup; the result is stored in localidad, not in this field.
        /// </summary>
        LocalidadDto localidadDto = new LocalidadDto();
        /// <summary>
        /// Key for the delegation search; its results go to listDelegacionDesc.
        /// </summary>
        DelegacionDto delegacionDto = new DelegacionDto();
        List<ReporteNinoDiscapacidadDto> listResultNinoDiscExtDto = new List<ReporteNinoDiscapacidadDto>();
        LocalidadDto localidad = new LocalidadDto();
        List<DelegacionDto> listDelegacionDesc = new List<DelegacionDto>();
        /// <summary>
        /// Running totals; nothing in this class resets them, so a second run on the same instance
        /// adds onto the first run's sums.
        /// </summary>
        ReporteNinoDiscapacidadDto sumatoria = new ReporteNinoDiscapacidadDto();

        public CtrlPobGeneraReporteNinoDiscapacidadCmd(DiscapacidadNinoExtendedDto dtoDicapacidad, LocalidadDto dtoLocalidad, DelegacionDto dtoDelegacion)
        {
            this.discapacidadNinoExtDto = dtoDicapacidad;
            this.localidadDto = dtoLocalidad;
            this.delegacionDto = dtoDelegacion;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobGeneraReporteNinoDiscapacidadCmd";
        }


        protected override string GetArgumentString()
        {
            return this.discapacidadNinoExtDto.ToString();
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

            if (this.DatosReporteNinosDiscap())
            {
                if (this.DescripcionLocalidad())
                {
                    if (this.NombreDelegacion())
                    {
                        bIsSuccessful = true;
                    }
                }
            }

            return bIsSuccessful;
        }

        private bool DatosReporteNinosDiscap()
        {
            bool bIsSuccessful = false;

            DiscapacidadNinoDao discapacidadDao = new DiscapacidadNinoDao(sqlConnection, sqlTransaction);

            listResultNinoDiscExtDto = discapacidadDao.SEARCH_REPORTE_DISCAPACIDAD_NINO(discapacidadNinoExtDto);
            // Columns are added in Ninas/Ninos pairs, first the Anterior set and then the Actual
            // set, over the same eleven suffixes; two rows with iActualNinasLA of 3 and 5 add 8 to
            // that total. With no rows the totals keep the values a new ReporteNinoDiscapacidadDto
            // starts with.
            foreach (ReporteNinoDiscapacidadDto dto in listResultNinoDiscExtDto)
            {
                sumatoria.iAnteriorNinasLA += dto.iAnteriorNinasLA;
                sumatoria.iAnteriorNinosLA += dto.iAnteriorNinosLA;

                sumatoria.iAnteriorNinasLB += dto.iAnteriorNinasLB;
                sumatoria.iAnteriorNinosLB += dto.iAnteriorNinosLB;

                sumatoria.iAnteriorNinasLC += dto.iAnteriorNinasLC;
                sumatoria.iAnteriorNinosLC += dto.iAnteriorNinosLC;

                sumatoria.iAnteriorNinasMA += dto.iAnteriorNinasMA;
                sumatoria.iAnteriorNinosMA += dto.iAnteriorNinosMA;

                sumatoria.iAnteriorNinasMB1 += dto.iAnteriorNinasMB1;
                sumatoria.iAnteriorNinosMB1 += dto.iAnteriorNinosMB1;

                sumatoria.iAnteriorNinasMB2 += dto.iAnteriorNinasMB2;
                sumatoria.iAnteriorNinosMB2 += dto.iAnteriorNinosMB2;

                sumatoria.iAnteriorNinasMC1 += dto.iAnteriorNinasMC1;
                sumatoria.iAnteriorNinosMC1 += dto.iAnteriorNinosMC1;

                sumatoria.iAnteriorNinasMC2 += dto.iAnteriorNinasMC2;
                sumatoria.iAnteriorNinosMC2 += dto.iAnteriorNinosMC2;

                sumatoria.iAnteriorNinasPA += dto.iAnteriorNinasPA;
                sumatoria.iAnteriorNinosPA += dto.iAnteriorNinosPA;

                sumatoria.iAnteriorNinasPB += dto.iAnteriorNinasPB;
                sumatoria.iAnteriorNinosPB += dto.iAnteriorNinosPB;

                sumatoria.iAnteriorNinasPC += dto.iAnteriorNinasPC;
                sumatoria.iAnteriorNinosPC += dto.iAnteriorNinosPC;

                // The Actual fields mirror the Anterior block above; a column only reaches the
                // totals if it has its own line here.
                sumatoria.iActualNinasLA += dto.iActualNinasLA;
                sumatoria.iActualNinosLA += dto.iActualNinosLA;

                sumatoria.iActualNinasLB += dto.iActualNinasLB;
                sumatoria.iActualNinosLB += dto.iActualNinosLB;

                sumatoria.iActualNinasLC += dto.iActualNinasLC;
                sumatoria.iActualNinosLC += dto.iActualNinosLC;

                sumatoria.iActualNinasMA += dto.iActualNinasMA;
                sumatoria.iActualNinosMA += dto.iActualNinosMA;

                sumatoria.iActualNinasMB1 += dto.iActualNinasMB1;
                sumatoria.iActualNinosMB1 += dto.iActualNinosMB1;

                sumatoria.iActualNinasMB2 += dto.iActualNinasMB2;
                sumatoria.iActualNinosMB2 += dto.iActualNinosMB2;

                sumatoria.iActualNinasMC1 += dto.iActualNinasMC1;
                sumatoria.iActualNinosMC1 += dto.iActualNinosMC1;

                sumatoria.iActualNinasMC2 += dto.iActualNinasMC2;
                sumatoria.iActualNinosMC2 += dto.iActualNinosMC2;

                sumatoria.iActualNinasPA += dto.iActualNinasPA;
                sumatoria.iActualNinosPA += dto.iActualNinosPA;

                sumatoria.iActualNinasPB += dto.iActualNinasPB;
                sumatoria.iActualNinosPB += dto.iActualNinosPB;

                sumatoria.iActualNinasPC += dto.iActualNinasPC;
                sumatoria.iActualNinosPC += dto.iActualNinosPC;
            }
            bIsSuccessful = true;

            return bIsSuccessful;
        }

        private bool DescripcionLocalidad()
        {
            bool bIsSuccessful = false;

            LocalidadDao localidadDao = new LocalidadDao(sqlConnection, sqlTransaction);

            // Stores the DAO's single result, which GetDescripcionLocalidad hands back as is.
            localidad = localidadDao.GET_LOCALIDAD(localidadDto);

            bIsSuccessful = true;

            return bIsSuccessful;
        }

        private bool NombreDelegacion()
        {
            bool bIsSuccessful = false;

            DelegacionDao delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);

            // A search by key can yield several entries, so the whole list is kept for
            // GetNombreDelegacion.
            listDelegacionDesc = delegacionDao.SEARCH_DELEGACION_POR_CVE(delegacionDto);

            bIsSuccessful = true;

            return bIsSuccessful;
        }
       
        /// <summary>
        /// Returns the list object itself, so changes the caller makes to it are visible through
        /// this command too.
        /// </summary>
        public List<ReporteNinoDiscapacidadDto> GetResultDatosReporteNinosDiscap()
        {
            return this.listResultNinoDiscExtDto;
        }

        public LocalidadDto GetDescripcionLocalidad()
        {
            return this.localidad;
        }

        public List<DelegacionDto> GetNombreDelegacion()
        {
            return this.listDelegacionDesc;
        }

        /// <summary>
        /// Holds the column totals built in DatosReporteNinosDiscap; they reflect the data only
        /// after PerformOperation has run.
        /// </summary>
        public ReporteNinoDiscapacidadDto GetSuma()
        {
            return this.sumatoria;
        }
    }
}
