/*
 * Looks up one subdelegacion by delegation key and subdelegacion key through
 * usp_ReadSubDelegacionesDes, and fills a SubdelegacionDto with its description and address
 * columns. The result is returned only when the procedure yields exactly one row; zero rows or
 * several rows give null. A SqlException is logged with a readable rendering of the call and then
 * rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text;

namespace BELDETOR.Dao
{
    public class SubdelegacionDao : AbstractDao
    {
        private const String SP_GET_SUBDELEGACION = "usp_ReadSubDelegacionesDes";

        public SubdelegacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }


        /**
         * Realiza la consulta de la descripcion de la subdelegacion
         * 
         * @param SubdelegacionDto dto - Objeto con la informacion necesaria
         * 
         * @return SubdelegacionDto - Objeto encontrado
        */
        public SubdelegacionDto GET_SUBDELEGACION(SubdelegacionDto dto)
        {
            String SQL = "";

            try
            {
                SubdelegacionDto retorno = null;


                SqlCommand cmd = GetNewCommand(SP_GET_SUBDELEGACION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveSubdelegacion", SqlDbType.VarChar, dto.sCveSubdelegacion));


                // Builds a readable copy of the call for the log only, where a null key prints as
                // the word null; the command itself uses the parameters added above.
                SQL = SP_GET_SUBDELEGACION + " @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion);
                SQL += ", @p_cCveSubdelegacion = " + ((dto.sCveSubdelegacion == null) ? "null" : dto.sCveSubdelegacion);
                int i = 0;

                SqlDataReader reader = cmd.ExecuteReader();

                // One DTO is reused for every row, so later rows overwrite earlier ones; the row
                // count i decides below whether it is returned.
                SubdelegacionDto valor = new SubdelegacionDto();
                while (reader.Read())
                {
                    int c = 0;
                    // Column order is delegation key, subdelegacion key, description, then street,
                    // exterior number, interior number, postal code, colonia and city.
                    valor.sCveDelegacion = DBNullToNotNull.GetString(reader, c++);
                    valor.sCveSubdelegacion = DBNullToNotNull.GetString(reader, c++);
                    valor.sDescripcion = DBNullToNotNull.GetString(reader, c++);

                    valor.sCalle = DBNullToNotNull.GetString(reader, c++);
                    valor.sNumeroExterior = DBNullToNotNull.GetString(reader, c++);
                    valor.sNumeroInterior = DBNullToNotNull.GetString(reader, c++);
                    valor.sCodigoPostal = DBNullToNotNull.GetString(reader, c++);
                    valor.sColonia = DBNullToNotNull.GetString(reader, c++);
                    valor.sCiudad = DBNullToNotNull.GetString(reader, c++);

                    i++;

                }
                reader.Close();
                // Example: one matching row gives i = 1 and returns the filled DTO. No rows leave
                // i = 0, and two rows give i = 2; both of those return null.
                if (i == 1)
                    retorno = valor;
                else
                    retorno = null;

                return retorno;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("SubdelegacionDao - GET_SUBDELEGACION : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }

        }
    }
}
