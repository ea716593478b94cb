/*
 * Reads and writes Pca_Censo data through five stored procedures, one per public method. Each
 * method builds its command from the connection and transaction the constructor handed to
 * AbstractDao. CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO turns two result sets into one flat
 * list, spreading each wide row over detail entries that are keyed by a fixed number per column.
 * READ_CENSO_REPORTE folds narrow rows into a single dto, and INSERTAR_CENSO returns the scalar
 * its procedure yields. The sync pair reads rows by position and writes one back by its keys. On
 * SqlException, every method logs a readable form of its call and throws a plain Exception.
 */
using System;
using System.Collections.Generic;
using System.Text;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Keeps no fields of its own besides the procedure-name constants, so instances add no state
    /// beyond what AbstractDao holds and each call stands alone.
    /// </summary>
    public class Pca_CensoDao : AbstractDao
    {
        #region Static Variables

        /// <summary>
        /// Procedure names passed to GetNewCommand; each method also sets
        /// CommandType.StoredProcedure, so these must stay bare procedure names and not SQL text.
        /// Four methods repeat the name as a literal in their log text, so renaming a procedure
        /// means changing both the constant and that literal.
        /// </summary>
        private const String SP_SEARCH_CONTEOS_CONCENTRADO = "usp_Pca_ReadConteosConcentradoRaciones";
        private const String SP_GENERAR_CENSO = "usp_Pca_GenerarCenso";
        private const String SP_READ_CENSO_REPORTE = "usp_Pca_ReadCensoReporte";
        /// <summary>
        /// SEARCH_PCA_CENSO_SYNC uses this name for both the command and its log text, so the log
        /// follows any rename.
        /// </summary>
        private const String SP_SEARCH_PCA_CENSO_SYNC = "usp_ReadSyncPca_Censo";
        /// <summary>
        /// Used by UPDATE_PCA_CENSO_SYNC, which writes back the key fields of rows of the shape
        /// that SEARCH_PCA_CENSO_SYNC reads.
        /// </summary>
        private const String SP_UPDATE_PCA_CENSO_SYNC = "usp_UpdateSyncPca_Censo";
        #endregion

        #region Constructor
        /// <summary>
        /// Hands the caller's connection and transaction to AbstractDao without checks. The class
        /// itself neither opens, commits nor closes them, so those steps stay with the caller.
        /// </summary>
        public Pca_CensoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        { }
        #endregion

        #region Methods
        /// <summary>
        /// Sends the two dates and returns one list built from two result sets. First comes one dto
        /// per row of the first set, with its header fields and up to 72 detail entries. After them
        /// comes one dto per row of the second set, which carries only iNumeroSemana and its detail
        /// entries. The procedure must therefore return both sets, in that order, with every column
        /// named below. GetOrdinal throws IndexOutOfRangeException for a missing column as soon as
        /// a row is read.
        /// </summary>
        public List<Pca_CensoExtendedDto> CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO(DateTime dFechaInicio, DateTime dFechaFin)
        {
            // Filled in before the query runs so the catch block can log which call, with which
            // dates, failed; it stays empty if the failure comes earlier.
            String StrXmlAuxiliar = "";
            try
            {
                SqlCommand _command = GetNewCommand(Pca_CensoDao.SP_SEARCH_CONTEOS_CONCENTRADO);
                // Makes ADO.NET run the name as a procedure call, so the parameters below bind to
                // the procedure's own parameters by name.
                _command.CommandType = CommandType.StoredProcedure;
                // Both dates go as typed parameters, so their server-side meaning does not depend
                // on the culture used for the log text below.
                _command.Parameters.Add(NewInputParameter("@p_dFechaInicioCiclo", dFechaInicio));
                _command.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", dFechaFin));
                // DateTime.ToString() formats with the current culture, so this log text can
                // differ between machines even though the values sent to the server are the same.
                StrXmlAuxiliar = "usp_Pca_ReadConteosConcentradoRaciones @p_dFechaInicioCiclo =" + dFechaInicio.ToString() + ", @p_dFechaFinCiclo=" + dFechaFin.ToString();
                // A CommandTimeout of 0 makes ADO.NET wait without limit, so a slow run of the
                // procedure blocks the caller instead of failing with a timeout.
                _command.CommandTimeout = 0;
                SqlDataReader _reader = null;
                _reader = _command.ExecuteReader();


                // Both loops append to this one list, first-set dtos first and then every
                // second-set dto. Nothing marks which set a dto came from, apart from the header
                // fields that the second loop leaves at their defaults.
                List<Pca_CensoExtendedDto> lstResult = new List<Pca_CensoExtendedDto>();

                // One dto per row of the first set. An empty first set adds nothing here, and the
                // method goes straight on to the second set.
                while (_reader.Read())
                {

                    // Header fields are read by column name through DBNullToNotNull. The detail
                    // list starts empty and only receives the entries whose columns are not NULL
                    // below.
                    Pca_CensoExtendedDto dto = new Pca_CensoExtendedDto
                    {
                        iCveConnteoConcentradoCenso = DBNullToNotNull.GetInt(_reader, "Id"),
                        dFechaConteo = DBNullToNotNull.GetDateTime(_reader, "FechaConteo"),
                        iNumeroSemana = DBNullToNotNull.GetInt(_reader, "NumeroSemana"),
                        sDiaSemana = DBNullToNotNull.GetString(_reader, "DiaSemana"),
                        iTotalBiberonesForMod = DBNullToNotNull.GetInt(_reader, "TotalBiberones_ForMod"),
                        nTotalGramosForMod = DBNullToNotNull.GetDecimal(_reader, "TotalGramos_ForMod"),

                        iTotalBiberonesForSeg = DBNullToNotNull.GetInt(_reader, "TotalBiberones_ForSeg"),
                        nTotalGramosForSeg = DBNullToNotNull.GetDecimal(_reader, "TotalGramos_ForSeg"),
                        Lista_Pca_Censo_Detalle = new List<Pca_Censo_DetalleDto>()
                    };

                    // Each of the 72 lines below maps one column to a fixed
                    // iCveHorarioAlimentacion key, and keys 1 to 72 each appear exactly once. A
                    // NULL column adds nothing, so a row carries anywhere from 0 to 72 entries,
                    // and readers must find an entry by its key, not by its place in the list. The
                    // (Int32) cast unboxes, so it only works when the column arrives as SQL int. A
                    // bigint or decimal value throws InvalidCastException, which the SqlException
                    // handler below does not catch.
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_I_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 1, iAsistencias = (Int32)_reader["Rac_Lact_I_Tom_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_I_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 2, iAsistencias = (Int32)_reader["Rac_Lact_I_Tom_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_I_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 3, iAsistencias = (Int32)_reader["Rac_Lact_I_Hid_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_I_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 4, iAsistencias = (Int32)_reader["Rac_Lact_I_Tom_III"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_I_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 5, iAsistencias = (Int32)_reader["Rac_Lact_I_Tom_IV"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_I_Tom_V"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 6, iAsistencias = (Int32)_reader["Rac_Lact_I_Tom_V"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_II_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 7, iAsistencias = (Int32)_reader["Rac_Lact_II_Tom_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_II_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 8, iAsistencias = (Int32)_reader["Rac_Lact_II_Tom_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_II_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 9, iAsistencias = (Int32)_reader["Rac_Lact_II_Hid_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_II_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 10, iAsistencias = (Int32)_reader["Rac_Lact_II_Tom_III"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_II_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 11, iAsistencias = (Int32)_reader["Rac_Lact_II_Tom_IV"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Lact_II_Tom_V"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 12, iAsistencias = (Int32)_reader["Rac_Lact_II_Tom_V"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_I_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 13, iAsistencias = (Int32)_reader["Rac_Comp_I_Des"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_I_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 14, iAsistencias = (Int32)_reader["Rac_Comp_I_Tom_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_I_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 15, iAsistencias = (Int32)_reader["Rac_Comp_I_Hid_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_I_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 16, iAsistencias = (Int32)_reader["Rac_Comp_I_Com"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_I_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 17, iAsistencias = (Int32)_reader["Rac_Comp_I_Tom_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_I_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 18, iAsistencias = (Int32)_reader["Rac_Comp_I_Hid_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_I_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 19, iAsistencias = (Int32)_reader["Rac_Comp_I_Tom_III"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_I_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 20, iAsistencias = (Int32)_reader["Rac_Comp_I_Tom_IV"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 21, iAsistencias = (Int32)_reader["Rac_Comp_II_Des"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 22, iAsistencias = (Int32)_reader["Rac_Comp_II_Tom_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 23, iAsistencias = (Int32)_reader["Rac_Comp_II_Hid_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 24, iAsistencias = (Int32)_reader["Rac_Comp_II_Com"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 25, iAsistencias = (Int32)_reader["Rac_Comp_II_Tom_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 26, iAsistencias = (Int32)_reader["Rac_Comp_II_Hid_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 27, iAsistencias = (Int32)_reader["Rac_Comp_II_Mer"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 28, iAsistencias = (Int32)_reader["Rac_Comp_II_Tom_III"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_II_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 29, iAsistencias = (Int32)_reader["Rac_Comp_II_Tom_IV"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 30, iAsistencias = (Int32)_reader["Rac_Comp_III_Des"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 31, iAsistencias = (Int32)_reader["Rac_Comp_III_Tom_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 32, iAsistencias = (Int32)_reader["Rac_Comp_III_Hid_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 33, iAsistencias = (Int32)_reader["Rac_Comp_III_Com"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 34, iAsistencias = (Int32)_reader["Rac_Comp_III_Tom_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 35, iAsistencias = (Int32)_reader["Rac_Comp_III_Hid_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 36, iAsistencias = (Int32)_reader["Rac_Comp_III_Mer"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 37, iAsistencias = (Int32)_reader["Rac_Comp_III_Tom_III"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Comp_III_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 38, iAsistencias = (Int32)_reader["Rac_Comp_III_Tom_IV"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 39, iAsistencias = (Int32)_reader["Rac_Tran_I_Des"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 40, iAsistencias = (Int32)_reader["Rac_Tran_I_Tom_I"] });
                    // Rac_Tran_I_Hid_I takes key 64, not 41, and the following columns resume at
                    // 41. Column order and key order therefore differ, and each key belongs to its
                    // column name rather than to its position.
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 64, iAsistencias = (Int32)_reader["Rac_Tran_I_Hid_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 41, iAsistencias = (Int32)_reader["Rac_Tran_I_Com"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 42, iAsistencias = (Int32)_reader["Rac_Tran_I_Tom_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 43, iAsistencias = (Int32)_reader["Rac_Tran_I_Hid_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_ColRef_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 44, iAsistencias = (Int32)_reader["Rac_Tran_I_ColRef_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 45, iAsistencias = (Int32)_reader["Rac_Tran_I_Mer"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 46, iAsistencias = (Int32)_reader["Rac_Tran_I_Tom_III"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_I_ColRef_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 47, iAsistencias = (Int32)_reader["Rac_Tran_I_ColRef_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 48, iAsistencias = (Int32)_reader["Rac_Tran_II_Des"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 49, iAsistencias = (Int32)_reader["Rac_Tran_II_Tom_I"] });
                    // Rac_Tran_II_Hid_I likewise takes 65 while its neighbours run 49 and 50.
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 65, iAsistencias = (Int32)_reader["Rac_Tran_II_Hid_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 50, iAsistencias = (Int32)_reader["Rac_Tran_II_Com"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 51, iAsistencias = (Int32)_reader["Rac_Tran_II_Tom_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 52, iAsistencias = (Int32)_reader["Rac_Tran_II_Hid_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_ColRef_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 53, iAsistencias = (Int32)_reader["Rac_Tran_II_ColRef_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 54, iAsistencias = (Int32)_reader["Rac_Tran_II_Mer"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 55, iAsistencias = (Int32)_reader["Rac_Tran_II_Tom_III"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Tran_II_ColRef_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 56, iAsistencias = (Int32)_reader["Rac_Tran_II_ColRef_II"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_I_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 57, iAsistencias = (Int32)_reader["Rac_Norm_I_Des"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_I_ColMat"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 58, iAsistencias = (Int32)_reader["Rac_Norm_I_ColMat"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_I_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 59, iAsistencias = (Int32)_reader["Rac_Norm_I_Com"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_I_ColVes"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 60, iAsistencias = (Int32)_reader["Rac_Norm_I_ColVes"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_I_ColRef_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 61, iAsistencias = (Int32)_reader["Rac_Norm_I_ColRef_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_I_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 62, iAsistencias = (Int32)_reader["Rac_Norm_I_Mer"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_I_ColRef_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 63, iAsistencias = (Int32)_reader["Rac_Norm_I_ColRef_II"] });
                    // Keys jump from 63 to 66 here because the two Tran Hid_I columns above
                    // already use 64 and 65. That completes the run 1 to 72 with no gaps and no
                    // repeats.
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_II_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 66, iAsistencias = (Int32)_reader["Rac_Norm_II_Des"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_II_ColMat"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 67, iAsistencias = (Int32)_reader["Rac_Norm_II_ColMat"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_II_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 68, iAsistencias = (Int32)_reader["Rac_Norm_II_Com"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_II_ColVes"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 69, iAsistencias = (Int32)_reader["Rac_Norm_II_ColVes"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_II_ColRef_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 70, iAsistencias = (Int32)_reader["Rac_Norm_II_ColRef_I"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_II_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 71, iAsistencias = (Int32)_reader["Rac_Norm_II_Mer"] });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("Rac_Norm_II_ColRef_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 72, iAsistencias = (Int32)_reader["Rac_Norm_II_ColRef_II"] });

                    // Added even when every column above was NULL, in which case the dto has an
                    // empty detail list but still its header fields.
                    lstResult.Add(dto);
                }

                // Moves to the second result set. The return value is not checked, so the loop
                // below simply finds no rows if the procedure sent only one set.
                _reader.NextResult();

                // One dto per row of the second set, appended after every first-set dto and never
                // interleaved with them.
                while (_reader.Read())
                {

                    // Only iNumeroSemana is read from this set; iCveConnteoConcentradoCenso,
                    // dFechaConteo and the total fields keep whatever defaults
                    // Pca_CensoExtendedDto gives them.
                    Pca_CensoExtendedDto dto = new Pca_CensoExtendedDto
                    {
                        iNumeroSemana = DBNullToNotNull.GetInt(_reader, "NumeroSemana"),
                        Lista_Pca_Censo_Detalle = new List<Pca_Censo_DetalleDto>()
                    };

                    // Unlike the first loop, these values go through Convert.ToInt32, which
                    // accepts decimal and float columns and rounds to the nearest integer with
                    // ties to even. For example, 12.5 becomes 12, 13.5 becomes 14 and 12.6 becomes
                    // 13. Each column uses the same key as the first-loop column of the same name
                    // without the Prom prefix, so entries of the two parts line up by
                    // iCveHorarioAlimentacion.
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_I_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 1, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_I_Tom_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_I_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 2, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_I_Tom_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_I_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 3, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_I_Hid_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_I_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 4, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_I_Tom_III"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_I_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 5, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_I_Tom_IV"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_I_Tom_V"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 6, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_I_Tom_V"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_II_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 7, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_II_Tom_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_II_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 8, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_II_Tom_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_II_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 9, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_II_Hid_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_II_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 10, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_II_Tom_III"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_II_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 11, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_II_Tom_IV"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Lact_II_Tom_V"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 12, iAsistencias = Convert.ToInt32(_reader["PromRac_Lact_II_Tom_V"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_I_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 13, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_I_Des"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_I_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 14, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_I_Tom_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_I_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 15, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_I_Hid_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_I_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 16, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_I_Com"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_I_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 17, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_I_Tom_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_I_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 18, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_I_Hid_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_I_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 19, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_I_Tom_III"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_I_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 20, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_I_Tom_IV"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 21, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Des"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 22, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Tom_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 23, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Hid_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 24, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Com"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 25, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Tom_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 26, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Hid_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 27, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Mer"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 28, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Tom_III"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_II_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 29, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_II_Tom_IV"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 30, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Des"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 31, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Tom_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 32, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Hid_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 33, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Com"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 34, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Tom_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 35, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Hid_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 36, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Mer"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 37, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Tom_III"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Comp_III_Tom_IV"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 38, iAsistencias = Convert.ToInt32(_reader["PromRac_Comp_III_Tom_IV"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 39, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_Des"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 40, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_Tom_I"]) });
                    // The same out-of-order key 64 as in the first loop; editing a key in one loop
                    // and not the other would break the pairing by key.
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 64, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_Hid_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 41, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_Com"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 42, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_Tom_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 43, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_Hid_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_ColRef_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 44, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_ColRef_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 45, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_Mer"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 46, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_Tom_III"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_I_ColRef_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 47, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_I_ColRef_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 48, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_Des"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_Tom_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 49, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_Tom_I"]) });
                    // Key 65 again, matching the first loop's Rac_Tran_II_Hid_I.
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_Hid_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 65, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_Hid_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 50, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_Com"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_Tom_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 51, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_Tom_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_Hid_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 52, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_Hid_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_ColRef_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 53, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_ColRef_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 54, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_Mer"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_Tom_III"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 55, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_Tom_III"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Tran_II_ColRef_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 56, iAsistencias = Convert.ToInt32(_reader["PromRac_Tran_II_ColRef_II"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_I_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 57, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_I_Des"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_I_ColMat"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 58, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_I_ColMat"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_I_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 59, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_I_Com"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_I_ColVes"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 60, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_I_ColVes"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_I_ColRef_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 61, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_I_ColRef_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_I_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 62, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_I_Mer"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_I_ColRef_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 63, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_I_ColRef_II"]) });
                    // Keys 66 to 72 close the set exactly as in the first loop.
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_II_Des"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 66, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_II_Des"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_II_ColMat"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 67, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_II_ColMat"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_II_Com"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 68, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_II_Com"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_II_ColVes"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 69, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_II_ColVes"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_II_ColRef_I"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 70, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_II_ColRef_I"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_II_Mer"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 71, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_II_Mer"]) });
                    if (!_reader.IsDBNull(_reader.GetOrdinal("PromRac_Norm_II_ColRef_II"))) dto.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto() { iCveHorarioAlimentacion = 72, iAsistencias = Convert.ToInt32(_reader["PromRac_Norm_II_ColRef_II"]) });
                    lstResult.Add(dto);
                }

                // Closing the reader ends use of the connection by this command before the list
                // goes back to the caller.
                _reader.Close();
                return lstResult;

            }
            catch (SqlException Ex)
            {
                // The log line joins the method name, the readable call text and the server
                // message, so the dates behind a failure can be found from the log alone.
                CommonLogger.EscribeLog("Pca_CensoDao - CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO : " + StrXmlAuxiliar + " | Error: " + Ex.Message);
                // Callers get a plain Exception carrying only the message, so they cannot catch
                // SqlException or read its Number. Exceptions of other types, such as a cast error
                // from the loops above, pass this block unlogged.
                throw new Exception(Ex.Message);
            }
        }

        /// <summary>
        /// Sends iCveConcentradoRaciones and bEditado to the generating procedure and returns the
        /// first column of the first row it selects, passed through Convert.ToInt32. If the
        /// procedure selects nothing, ExecuteScalar yields null and the method returns 0. A NULL
        /// value in that cell makes Convert.ToInt32 throw InvalidCastException, which the handler
        /// below does not catch.
        /// </summary>
        public Int32 INSERTAR_CENSO(Pca_CensoDto censo)
        {
            String StrXmlAuxiliar = "";
            try
            {
                SqlCommand _command = GetNewCommand(Pca_CensoDao.SP_GENERAR_CENSO);
                _command.CommandType = CommandType.StoredProcedure;
                _command.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", censo.iCveConcentradoRaciones));
                _command.Parameters.Add(NewInputParameter("@p_bEditado", censo.bEditado));
                // The int is concatenated as is and the bool through ToString, so the log shows
                // True or False rather than the 1 or 0 a SQL call would show.
                StrXmlAuxiliar = "usp_Pca_GenerarCenso @p_iCveConcentradoRaciones =" + censo.iCveConcentradoRaciones + ", @p_bEditado=" + censo.bEditado.ToString();
                // No CommandTimeout is set here, unlike the two reader methods, so whatever
                // GetNewCommand leaves on the command applies.
                int intRes = Convert.ToInt32(_command.ExecuteScalar());
                return intRes;
            }
            catch (SqlException Ex)
            {
                CommonLogger.EscribeLog("Pca_CensoDao - INSERTAR_CENSO : " + StrXmlAuxiliar + " | Error: " + Ex.Message);
                throw new Exception(Ex.Message);
            }
        }
        /// <summary>
        /// Collects every row of the report procedure into one dto. bEditado comes from the first
        /// row only, and each row, the first included, adds one detail entry. When the procedure
        /// returns no rows the result is null, not an empty dto, so callers must check for null.
        /// Example: three rows with keys 1, 2 and 3 and bEditado 1, 0, 0 give one dto with three
        /// entries and bEditado true.
        /// </summary>
        public Pca_CensoExtendedDto READ_CENSO_REPORTE(Int32 iCveConcentradoRaciones)
        {
            String StrXmlAuxiliar = "";
            try
            {
                SqlCommand _command = GetNewCommand(Pca_CensoDao.SP_READ_CENSO_REPORTE);
                _command.CommandType = CommandType.StoredProcedure;
                _command.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", iCveConcentradoRaciones));
                // Logged with the key concatenated directly, so the text reads like the call a
                // maintainer could rerun by hand.
                StrXmlAuxiliar = "usp_Pca_ReadCensoReporte @p_iCveConcentradoRaciones = " + iCveConcentradoRaciones;
                // Same unlimited wait as the range query.
                _command.CommandTimeout = 0;
                SqlDataReader _reader = null;
                _reader = _command.ExecuteReader();


                // Stays null until the first row arrives. That null is both what callers get back
                // when there are no rows and what the loop tests to build the dto only once.
                Pca_CensoExtendedDto lstResult = null;

                while (_reader.Read())
                {
                    if (lstResult == null)
                    {
                        // Convert.ToBoolean accepts a bit column and also integers, where any
                        // non-zero value is true. A NULL bEditado throws InvalidCastException,
                        // which the handler does not catch. Later rows' bEditado values are never
                        // read.
                        lstResult = new Pca_CensoExtendedDto
                        {
                            bEditado = Convert.ToBoolean(_reader["bEditado"]),
                            Lista_Pca_Censo_Detalle = new List<Pca_Censo_DetalleDto>()
                        };
                    }

                    // Entries keep row order and are not checked for repeats, so the same
                    // iCveHorarioAlimentacion returned twice appears twice in the list.
                    lstResult.Lista_Pca_Censo_Detalle.Add(
                        new Pca_Censo_DetalleDto()
                        {
                            iCveHorarioAlimentacion = Convert.ToInt32(_reader["iCveHorarioAlimentacion"]),
                            iAsistencias = Convert.ToInt32(_reader["iAsistencias"])
                        }
                    );
                }

                _reader.Close();
                return lstResult;
            }
            catch (SqlException Ex)
            {
                CommonLogger.EscribeLog("Pca_CensoDao - READ_CENSO_REPORTE : " + StrXmlAuxiliar + " | Error: " + Ex.Message);
                throw new Exception(Ex.Message);
            }
        }

        /// <summary>
        /// Runs the sync read procedure without parameters and maps each row to a Pca_CensoDto by
        /// column position, not by name. The select list must keep this exact order: iCveCenso,
        /// CveNumeroUnidad, CveDelegacion, CveEsquema, CveLocalidad, iCveConcentradoRaciones,
        /// bEditado. An empty result gives an empty list, not null.
        /// </summary>
        public List<Pca_CensoDto> SEARCH_PCA_CENSO_SYNC()
        {
            String StrXmlAuxiliar = "";
            try
            {
                SqlCommand _command = GetNewCommand(Pca_CensoDao.SP_SEARCH_PCA_CENSO_SYNC);
                _command.CommandType = CommandType.StoredProcedure;

                // The log text is just the procedure name, since there are no parameters to
                // record.
                StrXmlAuxiliar = SP_SEARCH_PCA_CENSO_SYNC;
                SqlDataReader _reader = null;
                // No CommandTimeout is set, unlike the other two reader methods.
                _reader = _command.ExecuteReader();


                List<Pca_CensoDto> lstResult = new List<Pca_CensoDto>();

                while (_reader.Read())
                {
                    // Index restarts at 0 for every row. The post-increments read ordinals 0 to 5,
                    // and the last read uses 6 without incrementing. Inserting or reordering a
                    // column in the procedure shifts every later field onto the wrong property.
                    int Index = 0;
                    Pca_CensoDto _dto = new Pca_CensoDto();
                    _dto.iCveCenso = DBNullToNotNull.GetInt(_reader, Index++);
                    _dto.CveNumeroUnidad = DBNullToNotNull.GetString(_reader, Index++);
                    _dto.CveDelegacion = DBNullToNotNull.GetString(_reader, Index++);
                    _dto.CveEsquema = DBNullToNotNull.GetString(_reader, Index++);
                    _dto.CveLocalidad = DBNullToNotNull.GetString(_reader, Index++);
                    _dto.iCveConcentradoRaciones = DBNullToNotNull.GetInt(_reader, Index++);
                    _dto.bEditado = DBNullToNotNull.GetBool(_reader, Index);
                    
                    lstResult.Add(_dto);
                }

                _reader.Close();
                return lstResult;
            }
            catch (SqlException Ex)
            {
                CommonLogger.EscribeLog("Pca_CensoDao - SEARCH_PCA_CENSO_SYNC : " + StrXmlAuxiliar + " | Error: " + Ex.Message);
                throw new Exception(Ex.Message);
            }
        }

        /// <summary>
        /// Sends iCveCenso and the four Cve strings of one dto to the sync update procedure. It
        /// returns true whenever ExecuteNonQuery finishes without throwing. The affected-row count
        /// in Res is not looked at, so true does not say that any row matched.
        /// iCveConcentradoRaciones and bEditado, though read by SEARCH_PCA_CENSO_SYNC, are not
        /// sent.
        /// </summary>
        public Boolean UPDATE_PCA_CENSO_SYNC(Pca_CensoDto dto)
        {
            String StrXmlAuxiliar = "";

            try
            {
                SqlCommand _command = GetNewCommand(Pca_CensoDao.SP_UPDATE_PCA_CENSO_SYNC);
                _command.CommandType = CommandType.StoredProcedure;
                // Each parameter gets an explicit SqlDbType here, unlike the other methods, which
                // let NewInputParameter work from the value alone.
                _command.Parameters.Add(NewInputParameter("@p_iCveCenso", SqlDbType.Int, dto.iCveCenso));
                _command.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.CveNumeroUnidad));
                _command.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.CveDelegacion));
                _command.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.Char, dto.CveEsquema));
                _command.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.Char, dto.CveLocalidad));

                // The log text writes null for both a null and an empty string, so those two
                // different inputs look the same in the log.
                StrXmlAuxiliar = "usp_UpdateSyncPca_Censo @p_iCveCenso = " + (dto.iCveCenso == null ? "null" : dto.iCveCenso.ToString()) +
                    ", @p_CveNumeroUnidad = " + (String.IsNullOrEmpty(dto.CveNumeroUnidad) ? "null" : dto.CveNumeroUnidad) +
                    ", @p_CveDelegacion = " + (String.IsNullOrEmpty(dto.CveDelegacion) ? "null" : dto.CveDelegacion) +
                    ", @p_CveEsquema = " + (String.IsNullOrEmpty(dto.CveEsquema) ? "null" : dto.CveEsquema) +
                    ", @p_CveLocalidad = " + (String.IsNullOrEmpty(dto.CveLocalidad) ? "null" : dto.CveLocalidad);

                Boolean result = false;
                // Any SqlException raised by the procedure leaves before result is set, so the
                // method never returns false.
                int Res = _command.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException Ex)
            {
                CommonLogger.EscribeLog("Pca_CensoDao - UPDATE_PCA_CENSO_SYNC : " + StrXmlAuxiliar + " | Error: " + Ex.Message);
                // Unlike the other methods, the thrown message repeats the method prefix and the
                // call text, so callers see the parameter values in the exception as well as in
                // the log.
                throw new Exception("Pca_CensoDao - UPDATE_PCA_CENSO_SYNC : " + StrXmlAuxiliar + " | Error: " + Ex.Message);
            }
        }
        #endregion
    }
}
