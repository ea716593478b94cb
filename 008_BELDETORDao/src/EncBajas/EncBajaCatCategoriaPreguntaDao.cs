/*
 * Loads the full questionnaire that the director answers for the EncBaja survey. Each result row
 * becomes one category-question entry carrying its category order and name, its question order and
 * text, an exclusive flag and an answer type. Rows are returned in the order the procedure sends
 * them.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using System.Collections.Generic;
using BELDETOR.Dto.EncBajas;
using System.Data;

namespace BELDETOR.Dao.EncBajas
{
    public class EncBajaCatCategoriaPreguntaDao : AbstractDao
    {
        /*Stored Procedures utilizados*/
        private const string SP_READ_CUESTIONARIO_DIRECTORA = "usp_EncBaja_ReadCuestionarioDirectora";

        /// <summary>
        /// Constructor de la clase.
        /// </summary>
        /// <param name="sqlConnection">Conexión a la Base de datos.</param>
        /// <param name="sqlTransaction">Transacción a la Base de datos.</param>
        public EncBajaCatCategoriaPreguntaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Método que regresa el cuestionario completo que será contestado por la Directora.
        /// </summary>
        /// <returns>EncBajaCatiCategoriaPregumta con sus preguntas.</returns>
        public List<EncBajaCatCategoriaPreguntaDto> GET_CUESTIONARIO_DIRECTORA()
        {
            string sComandoSql = "";

            SqlCommand sqlCommand = GetNewCommand(SP_READ_CUESTIONARIO_DIRECTORA);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sComandoSql = SP_READ_CUESTIONARIO_DIRECTORA;

            // The reader is opened before the try, so an error from ExecuteReader itself goes to
            // the caller without being logged here.
            SqlDataReader reader = sqlCommand.ExecuteReader();
            List<EncBajaCatCategoriaPreguntaDto> cuestionario = new List<EncBajaCatCategoriaPreguntaDto>();
            try
            {
                while (reader.Read())
                {
                    EncBajaCatCategoriaPreguntaDto encBajaCatCategoriaPreguntaDto = new EncBajaCatCategoriaPreguntaDto();
                    // Columns are read by name, so their position in the result set does not
                    // matter. Convert.ToByte needs the order values to fit 0–255 and throws
                    // OverflowException otherwise.
                    encBajaCatCategoriaPreguntaDto.Id = Convert.ToInt32(reader["IdReactivo"]);
                    // Category and question are built as fresh nested DTOs for each row, so two
                    // questions in the same category get separate category objects with equal
                    // Orden and Nombre.
                    encBajaCatCategoriaPreguntaDto.EncBajaCatCategoria = new EncBajaCatCategoriaDto { Orden = Convert.ToByte(reader["OrdenCategoria"]), Nombre = Convert.ToString(reader["Categoria"]) };
                    encBajaCatCategoriaPreguntaDto.Orden = Convert.ToByte(reader["OrdenPregunta"]);
                    encBajaCatCategoriaPreguntaDto.EncBajaCatPregunta = new EncBajaCatPreguntaDto { Descripcion = Convert.ToString(reader["Pregunta"]) };
                    encBajaCatCategoriaPreguntaDto.Excluyente = Convert.ToBoolean(reader["Excluyente"]);
                    encBajaCatCategoriaPreguntaDto.TipoRespuesta = Convert.ToByte(reader["TipoRespuesta"]);
                    cuestionario.Add(encBajaCatCategoriaPreguntaDto);
                }
                reader.Close();
                return cuestionario;
            }
            catch (SqlException ex)
            {
                reader.Close();
                CommonLogger.EscribeLog("Pca_CatRegimenAlimenticioDao - READ_REGIMENES_ALIMENTICIOS" + " : " + sComandoSql + " | Error: " + ex.Message);
                // The new Exception keeps only the message of the SqlException.
                throw new Exception(ex.Message);
            }
        }
    }
}
