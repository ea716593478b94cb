using BELDETOR.Dto.RecuperacionGuarderia;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    /// <summary>
    /// Inserts one recovery log row built from the supplied DTO. The result is the DAO's insert
    /// result, with no other check.
    /// </summary>
    public class RecuperaGuarderiaInsertaBitacoraCmd : AbstractCmd
    {
        private RCG_BitacoraDto dtoRCGBitacora;

        public RecuperaGuarderiaInsertaBitacoraCmd(RCG_BitacoraDto dto)
        {
            this.dtoRCGBitacora = dto;
        }

        //Obtenemos el nombre del comando para fines de logueo y trazabilidad
        protected override string GetName()
        {
            return "RecuperaGuarderiaInsertaBitacoraCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            // The constructor DTO must not be null, because ToString is called on it directly.
            return dtoRCGBitacora.ToString();
        }

        /// <summary>
        /// Marked transactional, and the DAO receives the command's connection and transaction.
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

            RCG_BitacoraDao dao = new RCG_BitacoraDao(sqlConnection, sqlTransaction);
            bres = dao.INSERT_BITACORA(dtoRCGBitacora);

            return bres;
        }
    }
}
