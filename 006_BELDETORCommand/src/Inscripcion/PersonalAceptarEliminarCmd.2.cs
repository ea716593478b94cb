using BELDETOR.Dao.Personal;
using BELDETOR.Dto;


namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Clase de cmd que Elimina registros de personal
    /// de la misma manera se inserta un registro en la
    /// tabla de personal baja
    /// </summary>
    public class PersonalAceptarEliminarCmd : AbstractCmd
    {
        private PersonalDto personalDto = new PersonalDto();

        /// <summary>
        /// Constructor del comando PersonalAceptarEliminarCmd
        /// </summary>
        /// <param name="personalDto">
        /// <seealso cref="BELDETOR.Dto.PersonalDto"/>
        /// </param>
        public PersonalAceptarEliminarCmd(PersonalDto personalDto)
        {
            this.personalDto = personalDto;
            bIsEncrypted = true;
        }

        /// <summary>
        /// Método para obtener el nombre de la clase
        /// </summary>
        /// <returns>Nombre concreto de la clase</returns>
        protected override string GetName()
        {
            return "PersonalAceptarEliminarCmd";
        }

        /// <summary>
        /// Método para obtener el argumentos del error
        /// </summary>
        /// <returns>Retorna en caso de que exista un error</returns>
        protected override string GetArgumentString()
        {
            return personalDto.ToString();
        }

        /// <summary>
        /// Metodo para habilitar transacciones.
        /// </summary>
        /// <returns>Booleano que determina si se habilito o no la transacción.</returns>
        protected override bool IsTransactional()
        {
            return true;
        }


        /// <summary>
        /// Método para validar que la entrada de datos
        /// es correcta de acuerdo a reglas de negocios
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            return true;
        }


        /// <summary>
        /// Metodo que registra la baja del personal, libera su sala y lo elimina.
        /// </summary>
        /// <returns>Booleano que determina el resultado.</returns>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            PersonalSalaDao personalSalaDao = new PersonalSalaDao(sqlConnection, sqlTransaction);
            PersonalBajaDao personalBajaDao = new PersonalBajaDao(sqlConnection, sqlTransaction);
            PersonalBajaDto personalBajaDto = new PersonalBajaDto();
            // Only the CURP is set on the leave record and on the room record, so both DAOs locate
            // the staff member by CURP.
            personalBajaDto.sCurp = personalDto.sCurp;
            PersonalSalaDto personalSalaDto = new PersonalSalaDto();
            personalSalaDto.sCurp = personalDto.sCurp;

            // Se inserta el registro de personal baja
            if (personalBajaDao.INSERT_PERSONAL_BAJA(personalBajaDto))
            {
                // Si el personal ya esta en una sala entonces se actualiza a null
                // la sala donde se encuentra para que este disponible de nuevo
                // el sitio en la sala correspondiente.
                bResultado = true;
                if (!string.IsNullOrEmpty(personalDto.sCveNumeroSala))
                {
                    // The room is only released when a room number is set. Its result is then
                    // combined with the result of the delete.
                    bResultado = personalSalaDao.UPDATE_PERSONAL_SALA(personalSalaDto);
                }
                // Realizar una baja lógica.
                personalDto.siEstatus = 0;
                bResultado = bResultado && personalDao.DELETE_PERSONAL(personalDto);
            }
            else
            {
                AddValidationError("No es posible dar de baja al personal.");
                // A false result keeps the staff record unchanged, and the error message explains
                // why.
                bResultado = false;
            }

            return bResultado;
        }
    }
}
