using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.ControlPoblacion.CambioSalaArea
{
    /// <summary>
    /// Lists children who are candidates for a room or area change, filtered by room, shift and
    /// month of entry.
    /// </summary>
    public class CtrlPobConsultarNinosCambioSalaAreaCmd : AbstractCmd
    {
        private String _cveNumeroSala;
        private String _cveTurno;
        /// <summary>
        /// Month of entry is passed as a string in whatever format NinoDao expects. No parsing or
        /// validation is done here.
        /// </summary>
        private String _mesIngreso;
        private List<NinoExtendedDto> ninosCambioSalaArea;

        /// <summary>
        /// Inicializador de la clase.
        /// </summary>
        /// <param name="cveNumeroSala"></param>
        /// <param name="cveTurno"></param>
        /// <param name="mesIngreso"></param>
        public CtrlPobConsultarNinosCambioSalaAreaCmd(String cveNumeroSala, 
                                                      String cveTurno, 
                                                      String mesIngreso)
        {
            this._cveNumeroSala = cveNumeroSala;
            this._cveTurno = cveTurno;
            this._mesIngreso = mesIngreso;
            this.bIsEncrypted = true;
        }
        /// <summary>
        /// Obtiene el nombre del método.
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobConsultarNinosCambioSalaAreaCmd";
        }
        /// <summary>
        /// Obtiene los datos de entrada como una cadena de caracteres.
        /// </summary>
        protected override string GetArgumentString()
        {
            return this._cveNumeroSala + "|" +
                   this._cveTurno + "|" +
                   this._mesIngreso;
        }
        /// <summary>
        /// Propiedad que establece si el método es transaccional.
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }
        /// <summary>
        /// Verificar si existen datos válidos de capturar.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }
        /// <summary>
        /// Ejecutar la acción.
        /// </summary>
        protected override bool PerformOperation()
        {
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            // GetResult returns exactly this list, or null if the operation did not run.
            this.ninosCambioSalaArea = ninoDao.SEARCH_NINOS_CAMBIO_SALA_AREA(this._cveNumeroSala, 
                                                                             this._cveTurno, 
                                                                             this._mesIngreso);
            return true;
        }

        public List<NinoExtendedDto> GetResult()
        {
            return this.ninosCambioSalaArea;
        }
    }

}
