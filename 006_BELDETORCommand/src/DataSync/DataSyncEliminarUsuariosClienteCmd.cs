/*
 * Internal class declared with no members, so it holds no state or behaviour.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.DataSync
{
    class DataSyncEliminarUsuariosClienteCmd
    {
    }
}
