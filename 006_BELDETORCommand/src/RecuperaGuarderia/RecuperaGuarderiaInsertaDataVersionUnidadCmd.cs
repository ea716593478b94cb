using BELDETOR.Dto;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    /// <summary>
    /// Inserts one data-version row for a unit. The command succeeds exactly when the DAO insert
    /// reports success.
    /// </summary>
    public class RecuperaGuarderiaInsertaDataVersionUnidadCmd :AbstractCmd
    {
        private DataVersionUnidadDto dtoVersionUnidad;
        
        public RecuperaGuarderiaInsertaDataVersionUnidadCmd(DataVersionUnidadDto dto)
        {
            this.dtoVersionUnidad = dto;
        }

        //Obtenemos el nombre del comando para fines de logueo y trazabilidad
        protected override string GetName()
        {
            // The logged name has no Cmd suffix, unlike the class name. Search logs by this exact
            // string.
            return "RecuperaGuarderiaInsertaDataVersionUnidad";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            // A null constructor DTO makes this throw, since ToString is called on it.
            return dtoVersionUnidad.ToString();
        }

        /// <summary>
        /// Marked transactional; the insert shares the command's transaction.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        //Validamos los datos de entrada
        protected override bool IsValidInput()
        {
            return true;
        }

        //Ejecutamos la operación en la base de datos
        protected override bool PerformOperation()
        {
            bool bres = false;

            DataVersionUnidadDao dao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            bres = dao.INSERT_DATAVERSIONUNIDAD(dtoVersionUnidad);

            return bres;
        }
    }
}
