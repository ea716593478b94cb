/*
 * Returns theoretical versus real staffing figures, either per room or per category, depending on
 * the query type given to the constructor. PerformOperation first checks whether the unit built
 * from four Constants values is registered in PermisoUnidadesDao, by hashing their concatenation
 * with EncriptaConfig. That check decides which flag the room query gets. On the room path, the
 * rows are also scanned to set the wildcard flag and fill each row's sComodin. After the command
 * runs, callers read the list, the unit check and the wildcard flag through the three GetResult
 * methods.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using System.Linq;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarCapacidadSalasCmd : AbstractCmd
    {
        #region ATTRIBUTES
        /// <summary>
        /// "A" selects the per-room query; any other value, null included, selects the per-category
        /// query.
        /// </summary>
        private string sTipoConsulta;
        private List<SalaExtendedDto> listSalaExtendedDto;
        /// <summary>
        /// Cached outcome of EsUnidadValida, set at the start of every PerformOperation.
        /// </summary>
        private bool bverificaSobreInsc;
        /// <summary>
        /// Starts false and is only ever set to true, once any room row has iComodin equal to 1;
        /// nothing resets it.
        /// </summary>
        private bool bHabilitaComodin;
        #endregion

        public SistBuscarCapacidadSalasCmd(string stipoConsulta) {
            sTipoConsulta = stipoConsulta;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistBuscarCapacidadSalasCmd";
        }

        protected override string GetArgumentString()
        {
            return sTipoConsulta;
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
            bool Result= false;
            // The key is the plain concatenation of the four constants, with no separator, before
            // it is hashed.
            bverificaSobreInsc = EsUnidadValida(Constants.gsCveNumeroUnidad + Constants.gsCveDelegacion + Constants.gsCveLocalidad + Constants.gsCveEsquema);
            // String == is an ordinal, case-sensitive comparison, so "a" takes the category
            // branch.
            if (sTipoConsulta == "A") {
                // Reads the value stored on the previous line, so the room query gets sobreinsc
                // true only for units that EsUnidadValida accepted.
                if (GetResultValidaSobreInsc())
                {
                    BuscarPersonalTeoricoRealSala(true);//SOBRE INSCRITOS
                    Result = true;
                }  
                else {
                    BuscarPersonalTeoricoRealSala(false);//DIRECTO
                    Result = true;
                } 
            }
            else
            {
                BuscarPersonalTeoricoRealCategoria();
                // Result is true in every branch, whether or not the query returned rows; callers
                // should check the list.
                Result = true;
            }
            
            return Result;
        }

        private bool BuscarPersonalTeoricoRealSala(bool sobreinsc)
        {
            bool Result = true;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            listSalaExtendedDto = salaDao.SEARCH_PERS_TEORICO_REAL_SALA(sobreinsc);

            if (listSalaExtendedDto.Count > 0)
            {
                // Count() here is the LINQ extension over the same list and gives the same number
                // as the Count property.
                for (int i = 0; i < listSalaExtendedDto.Count(); i++)
                {

                    // Example: rows with iComodin 0, 1, 0 leave bHabilitaComodin true after the
                    // loop. Running the command again on the same instance with no such rows does
                    // not set it back to false.
                    if (listSalaExtendedDto[i].iComodin == 1)
                    {
                        if (!bHabilitaComodin)
                            bHabilitaComodin = true;
                    }
                    
                    // Rows whose sCveNumeroSala is "104" or "107" get sComodin "1"; every other
                    // row is set to an empty string, overwriting what the DAO returned.
                    if (listSalaExtendedDto[i].sCveNumeroSala == "104" || listSalaExtendedDto[i].sCveNumeroSala == "107")
                        listSalaExtendedDto[i].sComodin = "1";
                    else
                        listSalaExtendedDto[i].sComodin = "";
                }
                Result = true;
            }
            else
            {
                Result = false;
            }

            return Result;
        }

        private bool BuscarPersonalTeoricoRealCategoria()
        {
            bool Result = true;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            // The category query takes no filter, and its rows are not scanned for wildcard flags.
            listSalaExtendedDto = salaDao.SEARCH_PERS_TEORICO_REAL_CAT();

            if (listSalaExtendedDto.Count > 0)
            {
                Result = true;
            }
            else
            {
                Result = false;
            }

            return Result;
        }

        public List<SalaExtendedDto> GetResultPersonalTeoricoReal()
        {
            return listSalaExtendedDto;
        }

        public bool GetResultValidaSobreInsc()
        {
            return bverificaSobreInsc;
        }

        public bool GetResultComodin()
        {
            return bHabilitaComodin;
        }

        /// <summary>
        /// Hashes the key with EncriptaConfig.Encriptar and asks
        /// PermisoUnidadesDao.GetPermisoUnidad whether that hash is registered. The DAO's boolean
        /// is returned as is.
        /// </summary>
        private bool EsUnidadValida(string sKey)
        {
            bool Result = false;
            PermisoUnidadesDao PermisoUnidadesDao = new PermisoUnidadesDao(sqlConnection, sqlTransaction);
            
            EncriptaConfig config = new EncriptaConfig();
            string requestHash = config.Encriptar(sKey);
            return Result = PermisoUnidadesDao.GetPermisoUnidad(requestHash);
        }


    }
}
