/*
 * Loads report rows for the given DiscapacidadNinoExtendedDto filter and adds up every counter
 * column of those rows into one totals object. It also looks up a locality and a delegation by the
 * keys passed to the constructor. PerformOperation runs the three private steps in that order, and
 * each step stores its result in a field that a Get method exposes. Each step returns true once
 * its query comes back, so PerformOperation returns true whenever all three queries complete.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteNinoDiscapacidadCmd : AbstractCmd
    {
        private DiscapacidadNinoExtendedDto discapacidadNinoExtDto = new DiscapacidadNinoExtendedDto();
        private LocalidadDto localidadDto = new LocalidadDto();
        private DelegacionDto delegacionDto = new DelegacionDto();
        private List<ReporteNinoDiscapacidadDto> listResultNinoDiscExtDto = new List<ReporteNinoDiscapacidadDto>();
        private LocalidadDto localidad = new LocalidadDto();
        private List<DelegacionDto> listDelegacionDesc = new List<DelegacionDto>();
        /// <summary>
        /// Running totals, created with the command and never cleared before summing, so each run
        /// on the same instance adds on top of the previous one.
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
            bool respuesta = false;

            if (this.DatosReporteNinosDiscap())
            {
                if (this.DescripcionLocalidad())
                {
                    if (this.NombreDelegacion())
                    {
                        respuesta = true;
                    }
                }
            }

            return respuesta;
        }

        private bool DatosReporteNinosDiscap()
        {
            bool respuesta = false;

            DiscapacidadNinoDao discapNinoDao = new DiscapacidadNinoDao(this.sqlConnection, this.sqlTransaction);
            // The returned list is kept unchanged for GetResultDatosReporteNinosDiscap, and the
            // loop below only reads it.
            this.listResultNinoDiscExtDto = discapNinoDao.SEARCH_REPORTE_DISCAPACIDAD_NINO(this.discapacidadNinoExtDto);

            // Sums the 44 counter fields, the iAnterior group and the iActual group, one by one.
            // For example, two rows with iActualNinasLA 3 and 4 give sumatoria.iActualNinasLA 7.
            // An empty result leaves every total at the value a new ReporteNinoDiscapacidadDto
            // starts with.
            foreach(ReporteNinoDiscapacidadDto dto in listResultNinoDiscExtDto){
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

            respuesta = true;
            return respuesta;
        }

        public List<ReporteNinoDiscapacidadDto> GetResultDatosReporteNinosDiscap() {
            return this.listResultNinoDiscExtDto;
        }

        private bool DescripcionLocalidad()
        {
            bool respuesta = false;

            LocalidadDao localidadDao = new LocalidadDao(this.sqlConnection, this.sqlTransaction);
            // A single lookup by the locality key from the constructor. Its result replaces the
            // empty default that localidad starts with.
            this.localidad = localidadDao.GET_LOCALIDAD(this.localidadDto);

            respuesta = true;
            return respuesta;
        }

        public LocalidadDto GetDescripcionLocalidad() {
            return this.localidad;
        }

        private bool NombreDelegacion()
        {
            bool respuesta = false;

            DelegacionDao delegacionDao = new DelegacionDao(this.sqlConnection, this.sqlTransaction);
            // Returns a list even though a single key is given, and GetNombreDelegacion exposes
            // that list unchanged.
            this.listDelegacionDesc = delegacionDao.SEARCH_DELEGACION_POR_CVE(this.delegacionDto);

            respuesta = true;
            return respuesta;
        }

        public List<DelegacionDto> GetNombreDelegacion(){
            return this.listDelegacionDesc;
        }

        /// <summary>
        /// Holds the totals only after PerformOperation has run DatosReporteNinosDiscap. Before
        /// that it is the fresh object created with the command.
        /// </summary>
        public ReporteNinoDiscapacidadDto GetSuma() { 
            return sumatoria;
        }

    }
}
