using System.Collections.Generic;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    /// <summary>
    /// Inserts a profile only if no profile with the same description exists.
    /// </summary>
    public class AccesoComunInsertarPerfilCmd : AbstractCmd
    {
        PerfilDto dtoPerfil;

        /// <summary>
        /// Constructor de la clase.
        /// </summary>
        /// <param name="dto">Datos que vienen de la vista</param>
        public AccesoComunInsertarPerfilCmd(PerfilDto dto)
        {
            dtoPerfil = dto;
        }

        /// <summary>
        /// Recupera el nombre del comando.
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "AccesoComunInsertaPrivilegio";
        }

        /// <summary>
        /// Recupera una descripcion del comando.
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            return dtoPerfil.ToString();

        }

        /// <summary>
        /// Retorna si se usa transaccionalidad en el comando.
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {//Si hace update, insert o delete en BD a través de un objeto dao se convierte en TRUE, de lo contrario se deja en FALSE
            return true;
        }

        /// <summary>
        /// Retorna si los datos de entrada son validos.
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operacion de negocio.
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool b = false;
            PerfilDao perfilDao = new PerfilDao(sqlConnection, sqlTransaction);
            List<PerfilDto> listPerfilDto = new List<PerfilDto>();

            listPerfilDto = perfilDao.EXISTS_PERFIL_BY_DESC(dtoPerfil);

            // Se va a validar que no exista un perfil del mismo nombre en la base de datos
            if (listPerfilDto.Count > 0)
            {
                AddValidationError("Ya existe un Perfil con el mismo Nombre.");
                b = false;
                return b;
            }

            OIDFactoryDao oidFactoryDao = new OIDFactoryDao(sqlConnection, sqlTransaction);
            // The OID is set on the caller's DTO, so after a successful run dtoPerfil.sOIDPerfil
            // holds the new key.
            dtoPerfil.sOIDPerfil = oidFactoryDao.CREATE_OIDFactory();

            b = perfilDao.INSERT_PERFIL(dtoPerfil);

            return b;
        }
    }
}
