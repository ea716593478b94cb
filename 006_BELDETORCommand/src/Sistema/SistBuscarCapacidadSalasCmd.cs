/*
 * Fetches room rows through SalaDao, using SEARCH_PERS_TEORICO_REAL_SALA or
 * SEARCH_PERS_TEORICO_REAL_CAT according to the query type string. Before the query, it asks
 * PermisoUnidadesDao about this unit with an encrypted key built from four constants; the answer
 * decides whether the per-room search includes wildcard rows. After execution, callers read the
 * rows with GetResultPersonalTeoricoReal, the permission with GetResultValidaSobreInsc, and with
 * GetResultComodin whether any returned row had iComodin set.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarCapacidadSalasCmd : AbstractCmd
    {
        private string sTipoConsulta;
        private List<SalaExtendedDto> listSalaExtendedDto;
        private bool bverificaSobreInsc;
        /// <summary>
        /// Starts false and is only ever set to true, inside the per-room search, when some row has
        /// iComodin equal to 1. The per-category path leaves it false.
        /// </summary>
        private bool bHabilitaComodin;
        

        public SistBuscarCapacidadSalasCmd(string stipoConsulta)
        {
            sTipoConsulta = stipoConsulta;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistBuscarCapacidadSalasCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return sTipoConsulta;
        }

        protected override bool IsTransactional()
        {
            return false;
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

            // Revisamos si la unidad permite mostrar los comodines
            bverificaSobreInsc = EsUnidadValida(Constants.gsCveNumeroUnidad + Constants.gsCveDelegacion + 
                                                Constants.gsCveLocalidad + Constants.gsCveEsquema );

            // Only the exact, case-sensitive value "A" selects the per-room search, and the two
            // branches pass the permission computed above as its flag. Any other value, including
            // null, runs the per-category search. The permission lookup runs on both paths, and
            // PerformOperation returns true on either path whatever the helpers return.
            if (sTipoConsulta == "A")
            {
                if (GetResultValidaSobreInsc())
                {       
                     BuscarPersonalTeoricoRealSala(true);
                     bres = true;
                }
                else
                {
                     // No se muestran las salas comodines
                     BuscarPersonalTeoricoRealSala(false);
                     bres = true;
                }
            }
            else
            {
                BuscarPersonalTeoricoRealCategoria();
                bres = true;
            }
            
            return bres;
        }

        private bool BuscarPersonalTeoricoRealSala(bool sobreinsc)
        {
            bool bres = true;
            SalaDao sala = new SalaDao(sqlConnection, sqlTransaction);
            listSalaExtendedDto = sala.SEARCH_PERS_TEORICO_REAL_SALA(sobreinsc);
            // When no rows come back, the empty list is still stored and the method returns false,
            // a value PerformOperation does not use.
            if (listSalaExtendedDto.Count > 0)
            {
                // Each row is handled twice over: the wildcard flag is raised if iComodin is 1,
                // and sComodin is always overwritten. For example, rooms "104" and "107" get "1",
                // while "105" gets an empty string whatever its iComodin is.
                for (int i = 0; i < listSalaExtendedDto.Count(); i++)
                {
                    if (listSalaExtendedDto[i].iComodin == 1)
                    {
                        // Habilitar comodin
                        if (!bHabilitaComodin) bHabilitaComodin = true;
                    }
                    
                    // Verificar las salas de desarrollo infantil 1 y 2 para la visualización del comodin en la consulta
                    if (listSalaExtendedDto[i].sCveNumeroSala == "104" || listSalaExtendedDto[i].sCveNumeroSala == "107")
                        listSalaExtendedDto[i].sComodin = "1";
                    else
                        listSalaExtendedDto[i].sComodin = "";
                }
                bres = true;
            }
            else
            {
                bres = false;
            }
            return bres;
        }

        private bool BuscarPersonalTeoricoRealCategoria()
        {
            bool bres = true;
            SalaDao sala = new SalaDao(sqlConnection, sqlTransaction);
            listSalaExtendedDto = sala.SEARCH_PERS_TEORICO_REAL_CAT();
            if (listSalaExtendedDto.Count > 0)
            {
                bres = true;
            }
            else
            {
                bres = false;
            }
            return bres;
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
        /// The caller's plain key is encrypted with EncriptaConfig.Encriptar before the lookup, so
        /// GetPermisoUnidad only receives the encrypted form. Its boolean answer is returned
        /// unchanged.
        /// </summary>
        private bool EsUnidadValida(string sKey)
        {
            bool retVal = false;
            PermisoUnidadesDao dao = new PermisoUnidadesDao(sqlConnection, sqlTransaction);
            EncriptaConfig enc = new EncriptaConfig();
            string encriptada = enc.Encriptar(sKey);
            retVal = dao.GetPermisoUnidad(encriptada);

            return retVal;
        }

    }
}
