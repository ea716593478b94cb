/*
 * Searches for baja SINDO alarm records and, when any exist, looks up the delegación and localidad
 * descriptions for the keys in the DTO given to the constructor. PerformOperation calls
 * BuscarAlarmaBajaSINDO first. It runs the two description lookups only when that search returned
 * a non-empty list. The list and both descriptions are kept in fields and read back through the
 * GetResult accessors after PerformOperation has run. The alarm search takes no input from the
 * DTO, which only supplies the two lookup keys and the argument string.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using System.Data.SqlClient;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto;

namespace BELDETOR.Command.Alarmas
{
    public class AlertBuscarBajaSINDOCmd : AbstractCmd
    {
        /// <summary>
        /// Supplies the delegación and localidad keys for the description lookups; the alarm search
        /// does not use it.
        /// </summary>
        AseguradoExtendedDto aseguradoExtendedDto;
        /// <summary>
        /// Stays null until BuscarAlarmaBajaSINDO runs, so GetResultBajaSINDO returns null if it is
        /// called before that.
        /// </summary>
        List<AseguradoExtendedDto> listAsegurado;
        /// <summary>
        /// Both descriptions start empty and stay empty when their lookup returns null or is never
        /// reached because no alarms were found.
        /// </summary>
        string sDescDelegacion = "";
        string sDescLocalidad = "";

        public AlertBuscarBajaSINDOCmd(AseguradoExtendedDto dto)
        {
            aseguradoExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "AlertBuscarBajaSINDOCmd";
        }

        protected override string GetArgumentString()
        {
            return aseguradoExtendedDto.ToString();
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
            bool blResult = false;

            // The boolean results of the two lookups are not checked, so the command reports
            // success whenever alarms exist, even if a description was not found.
            if (BuscarAlarmaBajaSINDO() == true)
            {
                BuscarDelegacion();
                BuscarLocalidad();
                blResult = true;
            }
            else
            {
                blResult = false;
            }

            return blResult;
        }

        bool BuscarAlarmaBajaSINDO()
        {
            bool blResult = true;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

            // An empty list makes PerformOperation return false and skip both description lookups.
            listAsegurado = aseguradoDao.SEARCH_ALARMA_BAJA_SINDO();
            if (listAsegurado.Count > 0)
            {
                blResult = true;
            }
            else
            {
                blResult = false;
            }

            return blResult;
        }

        bool BuscarDelegacion()
        {
            bool blResult = false;
            DelegacionDao delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            DelegacionDto delegacionDto = new DelegacionDto();

            delegacionDto.sCveDelegacion = aseguradoExtendedDto.sCveDelegacion;
            delegacionDto = delegacionDao.GET_DELEGACION(delegacionDto);
            if (delegacionDto != null)
            {
                sDescDelegacion = delegacionDto.sDescripcion;
                blResult = true;
            }
            else
            {
                blResult = false;
            }

            return blResult;
        }

        bool BuscarLocalidad()
        {
            bool blResult = false;
            LocalidadDao localidadDao = new LocalidadDao(sqlConnection, sqlTransaction);
            LocalidadDto localidadDto = new LocalidadDto();
            
            // The localidad is looked up by the pair of delegación and localidad keys, not by the
            // localidad key alone.
            localidadDto.sCveDelegacion = aseguradoExtendedDto.sCveDelegacion;
            localidadDto.sCveLocalidad = aseguradoExtendedDto.sCveLocalidad;
                        
            localidadDto = localidadDao.GET_LOCALIDAD(localidadDto);
            if (localidadDto != null)
            {
                sDescLocalidad = localidadDto.sDescripcion;
                blResult = true;
            }
            else
            {
                blResult = false;
            }

            return blResult;
        }

        public List<AseguradoExtendedDto> GetResultBajaSINDO()
        {
            return listAsegurado;
        }

        public string GetResultDelegacion()
        {
            return sDescDelegacion;
        }

        public string GetResultLocalidad()
        {
            return sDescLocalidad;
        }
    }
}
