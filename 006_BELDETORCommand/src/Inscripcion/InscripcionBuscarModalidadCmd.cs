/*
 * Reads one insurance-modality record matching the key in the given dto and exposes it through
 * GetResultModalidad. A single DAO call does the work on the inherited connection and transaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarModalidadCmd : AbstractCmd
    {
        #region Variables

        #region CmdResults
        ModalidadAseguramientoDto modalidadDto;
        ModalidadAseguramientoDto resultModalidadDto;
        
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarModalidadCmd(ModalidadAseguramientoDto dto)
        {
            modalidadDto = dto;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarModalidadCmd";
        }

        protected override string GetArgumentString()
        {
            return modalidadDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// The return value is fixed at true once the DAO call comes back. Whether a modality was
        /// actually found is visible only through GetResultModalidad.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool exitoEnBusquedaModalidad = true;
            ModalidadAseguramientoDao modalidadDao = new ModalidadAseguramientoDao(sqlConnection, sqlTransaction);
            resultModalidadDto = modalidadDao.GET_MODALIDADA_BY_CVEMODALIDAD(modalidadDto);
            return exitoEnBusquedaModalidad;
        }

        public ModalidadAseguramientoDto GetResultModalidad()
        {
            return resultModalidadDto;
        }
        #endregion
    }
}
