/*
 * Reads and writes census data through five stored procedures, turning reader rows into
 * Pca_CensoExtendedDto, Pca_CensoDto and Pca_Censo_DetalleDto objects. Each method gets a command
 * from the base class's GetNewCommand, sets it to stored-procedure mode, binds input parameters,
 * runs it, and maps the results. The largest method turns wide rows, with one nullable column per
 * feeding schedule, into lists of detail entries keyed by Constants.EPca_HorarioAlimentacion. It
 * reads two result sets into one list. Two further methods serve a sync path: one lists census
 * rows by column position, the other sends location keys back for a census id. Each method builds
 * a readable text of its call, which is used only in the log line written when a SqlException is
 * caught.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{ 
    /// <summary>
    /// Data-access class for census records, built on AbstractDao. The connection and transaction
    /// handed to the constructor go to the base class, and every command here is created through
    /// the base's GetNewCommand and NewInputParameter helpers. Methods keep no state of their own
    /// between calls beyond those constants. Readers opened here are closed before a method returns
    /// normally, so a later call can reuse the same connection.
    /// </summary>
    public class Pca_CensoDao : AbstractDao
    {
        /// <summary>
        /// Procedure name used by CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO. It is expected to
        /// return two result sets: per-day rows first, then weekly rows.
        /// </summary>
        private const String SP_SEARCH_CONTEOS_CONCENTRADO = "usp_Pca_ReadConteosConcentradoRaciones";
        /// <summary>
        /// Procedure name used by INSERTAR_CENSO. Its scalar result is returned to the caller as an
        /// int.
        /// </summary>
        private const String SP_GENERAR_CENSO = "usp_Pca_GenerarCenso";
        /// <summary>
        /// Procedure name used by READ_CENSO_REPORTE. It is expected to return one row per detail
        /// entry, each carrying bEditado, iCveHorarioAlimentacion and iAsistencias.
        /// </summary>
        private const String SP_READ_CENSO_REPORTE = "usp_Pca_ReadCensoReporte";
        /// <summary>
        /// Procedure name used by SEARCH_PCA_CENSO_SYNC, which reads its columns by position rather
        /// than by name.
        /// </summary>
        private const String SP_SEARCH_PCA_CENSO_SYNC = "usp_ReadSyncPca_Censo";
        /// <summary>
        /// Procedure name used by UPDATE_PCA_CENSO_SYNC.
        /// </summary>
        private const String SP_UPDATE_PCA_CENSO_SYNC = "usp_UpdateSyncPca_Censo";
        /// <summary>
        /// Passes the connection and transaction straight to AbstractDao. Whatever transaction the
        /// caller opened is the one the base class holds when commands are created here, so commit
        /// or rollback stays with the caller.
        /// </summary>
        public Pca_CensoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
        /// <summary>
        /// Builds census rows for a date range from two result sets of one procedure call. Per-day
        /// rows come first in the returned list, followed by per-week rows. A caller tells them
        /// apart only by which properties were filled in. Both sets feed the same detail mapping,
        /// and a NULL column yields no detail entry rather than a zero entry. Only SqlException is
        /// caught and logged. A cast or missing-column error from the mapping propagates to the
        /// caller unlogged.
        /// </summary>
        public List<Pca_CensoExtendedDto> CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO(DateTime dFechaInicio, DateTime dFechaFin)
        {
            // Stays empty until the parameters are bound. An error raised before the assignment
            // below would log an empty call text.
            String query = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_CONTEOS_CONCENTRADO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicioCiclo", dFechaInicio));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", dFechaFin));
                // Readable copy of the call, used only in the error log. The dates are formatted
                // with DateTime.ToString() in the current culture, so the text can vary by
                // machine. It is not what is sent to the server, since the real values travel as
                // parameters.
                query = "usp_Pca_ReadConteosConcentradoRaciones @p_dFechaInicioCiclo =" + dFechaInicio.ToString() + ", @p_dFechaFinCiclo=" + dFechaFin.ToString();
                // A CommandTimeout of 0 makes ADO.NET wait without limit, so a long-running range
                // query is never cut off on the client side.
                cmd.CommandTimeout = 0;
                // The reader holds the connection until it is closed after the second result set.
                // No other command can run on this connection in the meantime unless the
                // connection allows multiple active result sets.
                SqlDataReader rd = cmd.ExecuteReader();
                List<Pca_CensoExtendedDto> list = new List<Pca_CensoExtendedDto>();
                while (rd.Read())
                {
                    // One object per per-day row. The scalar fields come through DBNullToNotNull
                    // by column name, and the detail list starts empty and is filled by the checks
                    // below.
                    Pca_CensoExtendedDto Censo = new Pca_CensoExtendedDto{
                        iCveConnteoConcentradoCenso = DBNullToNotNull.GetInt(rd, "Id"),
                        dFechaConteo = DBNullToNotNull.GetDateTime(rd, "FechaConteo"),
                        iNumeroSemana = DBNullToNotNull.GetInt(rd, "NumeroSemana"),
                        sDiaSemana = DBNullToNotNull.GetString(rd, "DiaSemana"),
                        iTotalBiberonesForMod = DBNullToNotNull.GetInt(rd, "TotalBiberones_ForMod"),
                        nTotalGramosForMod = DBNullToNotNull.GetDecimal(rd, "TotalGramos_ForMod"),
                        iTotalBiberonesForSeg = DBNullToNotNull.GetInt(rd, "TotalBiberones_ForSeg"),
                        nTotalGramosForSeg = DBNullToNotNull.GetDecimal(rd, "TotalGramos_ForSeg"),
                        Lista_Pca_Censo_Detalle = new List<Pca_Censo_DetalleDto>()
                    };
                    // Every one of the 72 checks in this loop follows the same rule. GetOrdinal
                    // throws IndexOutOfRangeException if the column is absent, so the procedure
                    // must always return each named column, even when it is NULL. A NULL value
                    // adds nothing. A non-NULL value is unboxed with (int), which requires the SQL
                    // type to be int; a bigint or decimal column throws InvalidCastException. For
                    // example, a row where only Rac_Lact_I_Tom_I is 15 and Rac_Norm_II_Com is 40
                    // yields exactly two details, in that order.
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_I_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_1, iAsistencias = (int)rd["Rac_Lact_I_Tom_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_I_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_2, iAsistencias = (int)rd["Rac_Lact_I_Tom_II"] });
                    // Detail entries are appended in the order of these checks, not in the numeric
                    // order of the column suffixes. Hid_I is placed between Tom_II and Tom_III,
                    // and any consumer that relies on list order sees that sequence.
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_I_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Hidratacion_1, iAsistencias = (int)rd["Rac_Lact_I_Hid_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_I_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_3, iAsistencias = (int)rd["Rac_Lact_I_Tom_III"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_I_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_4, iAsistencias = (int)rd["Rac_Lact_I_Tom_IV"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_I_Tom_V")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_5, iAsistencias = (int)rd["Rac_Lact_I_Tom_V"] });
                    // The second Lactantes group repeats the six columns of the first, mapped to
                    // the Lactantes_2_* members. That gives 12 possible Lactantes details per row.
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_II_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_1, iAsistencias = (int)rd["Rac_Lact_II_Tom_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_II_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_2, iAsistencias = (int)rd["Rac_Lact_II_Tom_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_II_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Hidratacion_1, iAsistencias = (int)rd["Rac_Lact_II_Hid_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_II_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_3, iAsistencias = (int)rd["Rac_Lact_II_Tom_III"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_II_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_4, iAsistencias = (int)rd["Rac_Lact_II_Tom_IV"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Lact_II_Tom_V")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_5, iAsistencias = (int)rd["Rac_Lact_II_Tom_V"] });
                    // Columns prefixed Rac_Comp map to the Comidas_* members. The first group has
                    // 8 columns and no Mer column, while groups II and III each add Mer, for 9
                    // columns apiece. That is 26 possible entries in all.
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_I_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Desayuno, iAsistencias = (int)rd["Rac_Comp_I_Des"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_I_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_1, iAsistencias = (int)rd["Rac_Comp_I_Tom_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_I_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Hidratacion_1, iAsistencias = (int)rd["Rac_Comp_I_Hid_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_I_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Comida, iAsistencias = (int)rd["Rac_Comp_I_Com"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_I_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_2, iAsistencias = (int)rd["Rac_Comp_I_Tom_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_I_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Hidratacion_2, iAsistencias = (int)rd["Rac_Comp_I_Hid_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_I_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_3, iAsistencias = (int)rd["Rac_Comp_I_Tom_III"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_I_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_4, iAsistencias = (int)rd["Rac_Comp_I_Tom_IV"] });
                    // Comp_II follows the same pattern as Comp_I, but with Merienda placed between
                    // Hid_II and Tom_III.
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Desayuno, iAsistencias = (int)rd["Rac_Comp_II_Des"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_1, iAsistencias = (int)rd["Rac_Comp_II_Tom_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Hidratacion_1, iAsistencias = (int)rd["Rac_Comp_II_Hid_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Comida, iAsistencias = (int)rd["Rac_Comp_II_Com"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_2, iAsistencias = (int)rd["Rac_Comp_II_Tom_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Hidratacion_2, iAsistencias = (int)rd["Rac_Comp_II_Hid_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Merienda, iAsistencias = (int)rd["Rac_Comp_II_Mer"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_3, iAsistencias = (int)rd["Rac_Comp_II_Tom_III"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_II_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_4, iAsistencias = (int)rd["Rac_Comp_II_Tom_IV"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Desayuno, iAsistencias = (int)rd["Rac_Comp_III_Des"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_1, iAsistencias = (int)rd["Rac_Comp_III_Tom_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Hidratacion_1, iAsistencias = (int)rd["Rac_Comp_III_Hid_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Comida, iAsistencias = (int)rd["Rac_Comp_III_Com"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_2, iAsistencias = (int)rd["Rac_Comp_III_Tom_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Hidratacion_2, iAsistencias = (int)rd["Rac_Comp_III_Hid_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Merienda, iAsistencias = (int)rd["Rac_Comp_III_Mer"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_3, iAsistencias = (int)rd["Rac_Comp_III_Tom_III"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Comp_III_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_4, iAsistencias = (int)rd["Rac_Comp_III_Tom_IV"] });
                    // Columns prefixed Rac_Tran map to the Tran_* members, 10 per group across two
                    // groups. They add ColRef columns to the
                    // desayuno/comida/merienda/tomas/hidratacion pattern.
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Desayuno, iAsistencias = (int)rd["Rac_Tran_I_Des"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_1, iAsistencias = (int)rd["Rac_Tran_I_Tom_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Hidratacion_1, iAsistencias = (int)rd["Rac_Tran_I_Hid_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Comida, iAsistencias = (int)rd["Rac_Tran_I_Com"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_2, iAsistencias = (int)rd["Rac_Tran_I_Tom_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Hidratacion_2, iAsistencias = (int)rd["Rac_Tran_I_Hid_II"] });
                    // The column suffix ColRef_I maps to the member named ComidaRefrigeradas_1.
                    // The Normal group further down uses members spelled ComidasRefrigeradas_*.
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_ColRef_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_ComidaRefrigeradas_1, iAsistencias = (int)rd["Rac_Tran_I_ColRef_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Merienda, iAsistencias = (int)rd["Rac_Tran_I_Mer"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_3, iAsistencias = (int)rd["Rac_Tran_I_Tom_III"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_I_ColRef_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_ComidaRefrigeradas_2, iAsistencias = (int)rd["Rac_Tran_I_ColRef_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Desayuno, iAsistencias = (int)rd["Rac_Tran_II_Des"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_1, iAsistencias = (int)rd["Rac_Tran_II_Tom_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Hidratacion_1, iAsistencias = (int)rd["Rac_Tran_II_Hid_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Comida, iAsistencias = (int)rd["Rac_Tran_II_Com"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_2, iAsistencias = (int)rd["Rac_Tran_II_Tom_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Hidratacion_2, iAsistencias = (int)rd["Rac_Tran_II_Hid_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_ColRef_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_ComidaRefrigeradas_1, iAsistencias = (int)rd["Rac_Tran_II_ColRef_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Merienda, iAsistencias = (int)rd["Rac_Tran_II_Mer"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_3, iAsistencias = (int)rd["Rac_Tran_II_Tom_III"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Tran_II_ColRef_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_ComidaRefrigeradas_2, iAsistencias = (int)rd["Rac_Tran_II_ColRef_II"] });
                    // Columns prefixed Rac_Norm map to the Normal_* members, 7 per group across
                    // two groups. These groups have no Tom or Hid columns, but do have ColMat,
                    // ColVes and two ColRef columns.
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_I_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_Desayuno, iAsistencias = (int)rd["Rac_Norm_I_Des"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_I_ColMat")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_ComidaMatutina, iAsistencias = (int)rd["Rac_Norm_I_ColMat"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_I_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_Comida, iAsistencias = (int)rd["Rac_Norm_I_Com"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_I_ColVes")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_ComidaVespertina, iAsistencias = (int)rd["Rac_Norm_I_ColVes"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_I_ColRef_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_ComidasRefrigeradas_1, iAsistencias = (int)rd["Rac_Norm_I_ColRef_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_I_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_Merienda, iAsistencias = (int)rd["Rac_Norm_I_Mer"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_I_ColRef_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_ComidasRefrigeradas_2, iAsistencias = (int)rd["Rac_Norm_I_ColRef_II"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_II_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_Desayuno, iAsistencias = (int)rd["Rac_Norm_II_Des"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_II_ColMat")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_ComidaMatutina, iAsistencias = (int)rd["Rac_Norm_II_ColMat"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_II_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_Comida, iAsistencias = (int)rd["Rac_Norm_II_Com"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_II_ColVes")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_ComidaVespertina, iAsistencias = (int)rd["Rac_Norm_II_ColVes"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_II_ColRef_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_ComidasRefrigeradas_1, iAsistencias = (int)rd["Rac_Norm_II_ColRef_I"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_II_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_Merienda, iAsistencias = (int)rd["Rac_Norm_II_Mer"] });
                    if (!rd.IsDBNull(rd.GetOrdinal("Rac_Norm_II_ColRef_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_ComidasRefrigeradas_2, iAsistencias = (int)rd["Rac_Norm_II_ColRef_II"] });
                    // The day row is complete once all 72 checks have run. A row with every
                    // schedule column NULL is still added, with an empty detail list.
                    list.Add(Censo);
                }
                // Moves to the weekly result set. If the procedure returns no second set,
                // NextResult returns false, the next Read returns false, and the list holds only
                // day rows.
                rd.NextResult();
                // Weekly rows are appended to the same list after all day rows, so the list index
                // alone does not show which set a row came from.
                while (rd.Read())
                {
                    // Weekly objects set only iNumeroSemana and the detail list. FechaConteo,
                    // DiaSemana, the Id and the biberones and gramos totals are not assigned here.
                    Pca_CensoExtendedDto Censo = new Pca_CensoExtendedDto
                    {
                        iNumeroSemana = DBNullToNotNull.GetInt(rd, "NumeroSemana"),
                        Lista_Pca_Censo_Detalle = new List<Pca_Censo_DetalleDto>()
                    };
                    // The weekly columns carry the Prom prefix and map onto the same 72 enum
                    // members as the day columns. They use Convert.ToInt32 instead of an unboxing
                    // cast, so numeric types other than int are accepted. If a value arrives as
                    // decimal or double, it is rounded to the nearest integer with halves going to
                    // even: 12.5 becomes 12 and 13.5 becomes 14.
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_I_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_I_Tom_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_I_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_I_Tom_II"]) });
                    if (!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_I_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Hidratacion_1, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_I_Hid_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_I_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_3, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_I_Tom_III"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_I_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_4, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_I_Tom_IV"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_I_Tom_V")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_5, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_I_Tom_V"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_II_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_II_Tom_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_II_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_II_Tom_II"]) });
                    if (!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_II_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Hidratacion_1, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_II_Hid_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_II_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_3, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_II_Tom_III"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_II_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_4, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_II_Tom_IV"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Lact_II_Tom_V")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_5, iAsistencias = Convert.ToInt32(rd["PromRac_Lact_II_Tom_V"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_I_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Desayuno, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_I_Des"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_I_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_I_Tom_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_I_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Hidratacion_1, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_I_Hid_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_I_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Comida, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_I_Com"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_I_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_I_Tom_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_I_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Hidratacion_2, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_I_Hid_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_I_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_3, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_I_Tom_III"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_I_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_4, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_I_Tom_IV"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Desayuno, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Des"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Tom_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Hidratacion_1, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Hid_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Comida, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Com"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Tom_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Hidratacion_2, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Hid_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Merienda, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Mer"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_3, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Tom_III"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_II_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_4, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_II_Tom_IV"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Desayuno, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Des"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Tom_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Hidratacion_1, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Hid_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Comida, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Com"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Tom_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Hidratacion_2, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Hid_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Merienda, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Mer"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_3, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Tom_III"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Comp_III_Tom_IV")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_4, iAsistencias = Convert.ToInt32(rd["PromRac_Comp_III_Tom_IV"]) });
                    // Same Tran layout as the day set, 10 columns per group, including the two
                    // ColRef columns mapped to ComidaRefrigeradas_1 and _2.
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Desayuno, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_Des"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_Tom_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Hidratacion_1, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_Hid_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Comida, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_Com"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_Tom_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Hidratacion_2, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_Hid_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_ColRef_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_ComidaRefrigeradas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_ColRef_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Merienda, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_Mer"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_3, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_Tom_III"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_I_ColRef_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_1_ComidaRefrigeradas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_I_ColRef_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Desayuno, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_Des"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_Tom_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_Tom_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_Hid_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Hidratacion_1, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_Hid_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Comida, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_Com"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_Tom_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_Tom_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_Hid_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Hidratacion_2, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_Hid_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_ColRef_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_ComidaRefrigeradas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_ColRef_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Merienda, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_Mer"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_Tom_III")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_3, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_Tom_III"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Tran_II_ColRef_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Tran_2_ComidaRefrigeradas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Tran_II_ColRef_II"]) });
                    // Same Normal layout as the day set, 7 columns per group, ending with the
                    // ComidasRefrigeradas_2 member.
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_I_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_Desayuno, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_I_Des"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_I_ColMat")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_ComidaMatutina, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_I_ColMat"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_I_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_Comida, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_I_Com"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_I_ColVes")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_ComidaVespertina, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_I_ColVes"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_I_ColRef_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_ComidasRefrigeradas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_I_ColRef_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_I_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_Merienda, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_I_Mer"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_I_ColRef_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_1_ComidasRefrigeradas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_I_ColRef_II"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_II_Des")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_Desayuno, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_II_Des"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_II_ColMat")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_ComidaMatutina, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_II_ColMat"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_II_Com")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_Comida, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_II_Com"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_II_ColVes")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_ComidaVespertina, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_II_ColVes"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_II_ColRef_I")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_ComidasRefrigeradas_1, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_II_ColRef_I"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_II_Mer")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_Merienda, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_II_Mer"]) });
                    if(!rd.IsDBNull(rd.GetOrdinal("PromRac_Norm_II_ColRef_II")))
                        Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto { iCveHorarioAlimentacion = (int)Constants.EPca_HorarioAlimentacion.Normal_2_ComidasRefrigeradas_2, iAsistencias = Convert.ToInt32(rd["PromRac_Norm_II_ColRef_II"]) });
                    // Each weekly row is added even when every Prom column is NULL and its detail
                    // list is empty.
                    list.Add(Censo);
                }
                // Closing the reader frees the connection for the next command. This happens only
                // on normal completion.
                rd.Close();
                // The result is never null. With no rows in either set it is an empty list.
                return list;
            }
            catch (SqlException error)
            {
                // Logs the method name, the readable call text and the SQL error message through
                // CommonLogger before rethrowing.
                CommonLogger.EscribeLog("Pca_CensoDao - CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO : " + query + " | Error: " + error.Message);
                // Callers receive a general Exception carrying only the message, so they cannot
                // catch SqlException or read its error number from this method.
                throw new Exception(error.Message);
            }
        }
        /// <summary>
        /// Runs the census generation procedure for one concentrated-rations id and returns its
        /// scalar result as an int. Only iCveConcentradoRaciones and bEditado are read from the
        /// DTO; other properties are ignored.
        /// </summary>
        public int INSERTAR_CENSO(Pca_CensoDto censo)
        {
            String query = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_GENERAR_CENSO);
                cmd.CommandType = CommandType.StoredProcedure;
                // Binds the concentrated-rations key. It is the same key READ_CENSO_REPORTE later
                // takes to read the generated census.
                cmd.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", censo.iCveConcentradoRaciones));
                // Binds the bEditado flag, which READ_CENSO_REPORTE later returns on its first
                // row.
                cmd.Parameters.Add(NewInputParameter("@p_bEditado", censo.bEditado));
                // bool.ToString() writes True or False in the log text, whatever value is actually
                // sent in the parameter.
                query = "usp_Pca_GenerarCenso @p_iCveConcentradoRaciones =" + censo.iCveConcentradoRaciones.ToString() + ", @p_bEditado=" + censo.bEditado.ToString();
                // ExecuteScalar returns the first column of the first row. If the procedure
                // returns no rows, the null result converts to 0. A DBNull result makes
                // Convert.ToInt32 throw InvalidCastException, which is not caught by the
                // SqlException handler.
                return Convert.ToInt32(cmd.ExecuteScalar());
            }
            catch (SqlException error)
            {
                // Log line with the call text, which is already built by the time the command
                // executes.
                CommonLogger.EscribeLog("Pca_CensoDao - INSERTAR_CENSO : " + query + " | Error: " + error.Message);
                // As in the other methods, the SqlException is replaced by a general Exception
                // with the same message.
                throw new Exception(error.Message);
            }
        }
        /// <summary>
        /// Reads the stored census for one concentrated-rations id as a single object whose detail
        /// list has one entry per returned row. It returns null when the procedure returns no rows,
        /// so callers must check before touching Lista_Pca_Censo_Detalle.
        /// </summary>
        public Pca_CensoExtendedDto READ_CENSO_REPORTE(int iCveConcentradoRaciones)
        {
            String query = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_READ_CENSO_REPORTE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", iCveConcentradoRaciones));
                query = "usp_Pca_ReadCensoReporte @p_iCveConcentradoRaciones = "+iCveConcentradoRaciones.ToString();
                // No client-side timeout, the same as in the range query.
                cmd.CommandTimeout = 0;
                SqlDataReader rd = cmd.ExecuteReader();
                // Stays null until the first row arrives. That is how the empty case reaches the
                // caller as null.
                Pca_CensoExtendedDto Censo=null;
                while (rd.Read())
                {
                    // The object is created only on the first row, so bEditado comes from that row
                    // alone. Differing bEditado values on later rows are not read.
                    if (Censo == null)
                    {
                        // Convert.ToBoolean on a DBNull value throws InvalidCastException, so the
                        // procedure must return a non-NULL bEditado on the first row.
                        Censo = new Pca_CensoExtendedDto
                        {
                            bEditado=Convert.ToBoolean(rd["bEditado"]),
                            Lista_Pca_Censo_Detalle = new List<Pca_Censo_DetalleDto>()
                        };
                    }
                    // Every row, including the first, adds one detail entry. Three rows yield
                    // three entries. Duplicate iCveHorarioAlimentacion values are kept as separate
                    // entries, not merged.
                    Censo.Lista_Pca_Censo_Detalle.Add(new Pca_Censo_DetalleDto
                    {
                        iCveHorarioAlimentacion = Convert.ToInt32(rd["iCveHorarioAlimentacion"]),
                        iAsistencias = Convert.ToInt32(rd["iAsistencias"])
                    });
                }
                // Closes the reader before returning so the connection can run the next command.
                rd.Close();
                // A filled object when at least one row was read, otherwise null.
                return Censo;
            }
            catch (SqlException error)
            {
                // Logs the failing call text with the method name.
                CommonLogger.EscribeLog("Pca_CensoDao - READ_CENSO_REPORTE : " + query + " | Error: " + error.Message);
                // Rethrows as a general Exception, losing the SqlException type.
                throw new Exception(error.Message);
            }
        }
        /// <summary>
        /// Lists census rows for the sync path. Columns are read by position, so the procedure's
        /// column order must be: id, unit number, delegation, scheme, locality,
        /// concentrated-rations id, edited flag. This method rethrows the original SqlException,
        /// unlike the other methods, and closes the reader in a finally block, so it is closed on
        /// error as well.
        /// </summary>
        public List<Pca_CensoDto> SEARCH_PCA_CENSO_SYNC()
        {
            // For this method the logged text is just the procedure name, since there are no
            // parameters.
            string sql = "";
            // The command is created outside the try block, so a failure in GetNewCommand is
            // neither logged nor handled here.
            SqlCommand Command = GetNewCommand(SP_SEARCH_PCA_CENSO_SYNC);

            Command.CommandType = CommandType.StoredProcedure;

            sql = SP_SEARCH_PCA_CENSO_SYNC;

            // Declared outside try so the finally block can see it. It stays null if ExecuteReader
            // fails, which the finally check allows for.
            SqlDataReader dataReader = null;

            try
            {
                dataReader = Command.ExecuteReader();
                var list = new List<Pca_CensoDto>();
                Pca_CensoDto Pca_Censo;
                while (dataReader.Read())
                {
                    // Resets the column position for each row. Each read below uses the current
                    // value and then advances it.
                    int i = 0;
                    Pca_Censo = new Pca_CensoDto();
                    // i++ passes the current value and then increments, so this reads column 0 and
                    // the following reads take 1 through 5 in turn.
                    Pca_Censo.iCveCenso = DBNullToNotNull.GetInt(dataReader, i++);
                    Pca_Censo.CveNumeroUnidad = DBNullToNotNull.GetString(dataReader, i++);
                    Pca_Censo.CveDelegacion = DBNullToNotNull.GetString(dataReader, i++);
                    Pca_Censo.CveEsquema = DBNullToNotNull.GetString(dataReader, i++);
                    Pca_Censo.CveLocalidad = DBNullToNotNull.GetString(dataReader, i++);
                    // Column 5 holds the concentrated-rations key, the same key taken by
                    // INSERTAR_CENSO and READ_CENSO_REPORTE.
                    Pca_Censo.iCveConcentradoRaciones = DBNullToNotNull.GetInt(dataReader, i++);
                    // The last read uses i without incrementing. With six reads before it, i is 6
                    // here, so bEditado comes from column 6, the seventh column.
                    Pca_Censo.bEditado = DBNullToNotNull.GetBool(dataReader, i); 
                    list.Add(Pca_Censo);
                }

                // Returns an empty list when the procedure yields no rows. The finally block still
                // runs after this return and closes the reader.
                return list;
            }
            catch (SqlException error)
            {
                CommonLogger.EscribeLog("Pca_CensoDao - SEARCH_PCA_CENSO_SYNC : " + sql + " | Error: " + error.Message);
                // Rethrows the same SqlException object, so callers of this method can catch
                // SqlException directly.
                throw error;
            }
            finally
            {
                // Runs on success and on failure. The null and IsClosed checks keep it from acting
                // on a reader that was never opened or is already closed.
                if (dataReader != null && !dataReader.IsClosed)
                    dataReader.Close();
            }
        }

        /// <summary>
        /// Sends one census row's id and four location keys to the sync-update procedure. It
        /// returns true whenever ExecuteNonQuery completes, whatever the number of affected rows; a
        /// failure surfaces as an exception, never as false. iCveConcentradoRaciones and bEditado
        /// are not sent.
        /// </summary>
        public bool UPDATE_PCA_CENSO_SYNC(Pca_CensoDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_UPDATE_PCA_CENSO_SYNC);
                command.CommandType = CommandType.StoredProcedure;

                // Uses the NewInputParameter overload that takes an explicit SqlDbType. The id
                // goes as Int and the four keys as Char.
                command.Parameters.Add(NewInputParameter("@p_iCveCenso", SqlDbType.Int, dto.iCveCenso));
                command.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.CveNumeroUnidad));
                command.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.CveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.Char, dto.CveEsquema));
                command.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.Char,dto.CveLocalidad));

                // Readable call text for the log only. A null or empty key is written as the word
                // null, while the parameter itself carries the DTO value unchanged. For example,
                // an empty CveEsquema shows as @p_CveEsquema = null in the log.
                sql = "usp_UpdateSyncPca_Censo @p_iCveCenso = " + dto.iCveCenso + ", @p_CveNumeroUnidad = " + ((!string.IsNullOrEmpty(dto.CveNumeroUnidad)) ? dto.CveNumeroUnidad:"null") + ", @p_CveDelegacion = " + ((!string.IsNullOrEmpty(dto.CveDelegacion)) ? dto.CveDelegacion : "null") + ", @p_CveEsquema = " + ((!string.IsNullOrEmpty(dto.CveEsquema)) ? dto.CveEsquema : "null") + ", @p_CveLocalidad = " + ((!string.IsNullOrEmpty(dto.CveLocalidad)) ? dto.CveLocalidad : "null");

                // The flag is set to true only after ExecuteNonQuery returns. If it throws,
                // control jumps to the catch block and no value is returned.
                bool update = false;
                command.ExecuteNonQuery();
                update = true;
                return update;
            }
            catch (SqlException error)
            {
                // Logs the call text with the SQL error before rethrowing.
                CommonLogger.EscribeLog("Pca_CensoDao - UPDATE_PCA_CENSO_SYNC : " + sql + " | Error: " + error.Message);
                // The rethrown general Exception repeats the method name and call text in its
                // message, so callers see the same text that was logged.
                throw new Exception("Pca_CensoDao - UPDATE_PCA_CENSO_SYNC : " + sql + " | Error: " + error.Message);
            }
        }
    }
}
