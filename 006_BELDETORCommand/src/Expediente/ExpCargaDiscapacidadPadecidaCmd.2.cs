/*
 * Builds a two-table DataSet of the disabilities a child has, grouped by disability group. Two
 * DiscapacidadDao queries by CURP each return a separate DataSet. The first table of each is
 * renamed, and a copy of it is placed in dsDiscapacidadesPadecidas, where the relation GpToDis
 * joins groups to disabilities on CveGrupoDiscapacidad. The two raw query results stay available
 * through their own getters next to the combined set.
 */
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dao.Catalogos;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    public class ExpCargaDiscapacidadPadecidaCmd : AbstractCmd
    {
        private NinoDto ninoDto = new NinoDto();
        /// <summary>
        /// Filled only by PerformOperation. Its two fixed table names mean the DataSet would reject
        /// a second run on the same instance with a duplicate-name exception.
        /// </summary>
        DataSet dsDiscapacidadesPadecidas = new DataSet();

        DataSet dsDiscapacidades = new DataSet();
        DataSet dsGruposDiscapacidades = new DataSet();
        DataTable dtDiscapacidades = new DataTable();
        DataTable dtGruposDiscapacidades = new DataTable();

        public ExpCargaDiscapacidadPadecidaCmd(NinoDto dtoNino)
		{
            ninoDto = dtoNino;
            bIsEncrypted = true;            
		}
		protected override string GetName()
		{
			return "ExpCargaDiscapacidadPadecidaCmd";
		}
		/// Obtenemos los parámetros del command en cadena para escribir en la bitacora
		protected override string GetArgumentString()
		{
			return ninoDto.ToString();
		}		
		/// Validamos que el conmmand no sea transaccional		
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
            bool resultado = true;
            DiscapacidadDao discapaidades = new DiscapacidadDao(sqlConnection, sqlTransaction);
            ninoDto.sCURPNino = ninoDto.sCURPNino;

            dsDiscapacidades = discapaidades.DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP(ninoDto);
            dsGruposDiscapacidades = discapaidades.DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP(ninoDto);

            DataView drDiscapacidades = new DataView(dsDiscapacidades.Tables[0]);
            dtDiscapacidades = drDiscapacidades.Table;
            // The DataView's Table is the very table inside the DAO's DataSet, so this new name
            // also shows in what GetDsDiscapacidades returns.
            dtDiscapacidades.TableName = "DTDiscapacidades";
            DataView drGrupoDiscapacidades = new DataView(dsGruposDiscapacidades.Tables[0]);
            dtGruposDiscapacidades = drGrupoDiscapacidades.Table;
            dtGruposDiscapacidades.TableName = "DTGruposDiscapacidades";

            // A DataTable can belong to only one DataSet. The originals stay in the DAO's
            // DataSets, so copies are added instead.
            dsDiscapacidadesPadecidas.Tables.Add(dtDiscapacidades.Copy());
            dsDiscapacidadesPadecidas.Tables.Add(dtGruposDiscapacidades.Copy());
            // Groups are the parent side, so both tables must have a CveGrupoDiscapacidad column.
            // The group keys must also be unique, and every disability's key must exist among
            // them, or creating the relation's constraints throws.
            dsDiscapacidadesPadecidas.Relations.Add("GpToDis", dsDiscapacidadesPadecidas.Tables["DTGruposDiscapacidades"].Columns["CveGrupoDiscapacidad"],
            dsDiscapacidadesPadecidas.Tables["DTDiscapacidades"].Columns["CveGrupoDiscapacidad"]);  

             return resultado;
        }
        

        public DataSet GetDsDiscapacidades()
        {
            return dsDiscapacidades;
        }

        public DataSet GetDsDiscapacidadesGrupos()
        {
            return dsGruposDiscapacidades;
        }

                /// <summary>
        /// Se agrega funcionalidad para regresar el dataset con la coleccion de las dos tablas tanto los Grupos de discapacidad como  las Discapacidades
        /// </summary>
        public DataSet GetDiscapacidadesPadecidas()
        {
            return dsDiscapacidadesPadecidas;
        }
    }
}
