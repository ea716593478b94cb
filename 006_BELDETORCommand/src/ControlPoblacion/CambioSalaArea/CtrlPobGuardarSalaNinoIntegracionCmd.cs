using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.ControlPoblacion.CambioSalaArea
{
    /// <summary>
    /// Saves room assignments, acting as an upsert: each entry updates the child's existing row for
    /// that ID code and entry month, or inserts a new one.
    /// </summary>
    public class CtrlPobGuardarSalaNinoIntegracionCmd : AbstractCmd
    {
        private List<SalaNinoDto> _cambiosSalaArea;

        /// <summary>
        /// Inicializador de la clase.
        /// </summary>
        /// <param name="cambiosSalaArea"></param>
        public CtrlPobGuardarSalaNinoIntegracionCmd(List<SalaNinoDto> cambiosSalaArea)
        {
            this._cambiosSalaArea = cambiosSalaArea;
            this.bIsEncrypted = true;
        }
        /// <summary>
        /// Obtiene el nombre del método.
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobVerificaCierreMesCmd";
        }
        /// <summary>
        /// Obtiene los datos de entrada como una cadena de caracteres.
        /// </summary>
        protected override string GetArgumentString()
        {
            return this._cambiosSalaArea.ToString();
        }
        /// <summary>
        /// Propiedad que establece si el método es transaccional.
        /// </summary>
        protected override bool IsTransactional()
        {
            // Runs without a transaction, so a failure partway through leaves the earlier entries
            // saved.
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
            SalaNinoDao salaNinoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            // A null list throws here. An empty list saves nothing and still returns true.
            foreach (SalaNinoDto salaNinoDto in _cambiosSalaArea)
            {
                // The existence check uses the same DTO as the write, so its ID code and entry
                // month decide whether an update or an insert happens.
                SalaNinoDto salaNinoOut = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);  
                if (salaNinoOut != null)
                {
                    salaNinoDao.UPDATE_SALANINO(salaNinoDto);
                }
                else
                {
                    salaNinoDao.INSERT_SALANINO(salaNinoDto); 
                }
                
            }

            return true;
        }

        /// <summary>
        /// Always true. Failures surface as exceptions from the DAO, not through this value.
        /// </summary>
        public Boolean GetResult()
        {
            return true;
        }
    }
}
