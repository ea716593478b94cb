/*
 * Builds a two-table DataSet of a child's existing disabilities, grouped by disability group. Two
 * DiscapacidadDao queries by CURP each return a separate DataSet. The first table of each is
 * renamed, and a copy of it is added to dsDiscapacidadesPadecidasE, where a relation named GpToDis
 * links groups to disabilities on CveGrupoDiscapacidad. The raw query results and the combined set
 * each have their own getter.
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
    public class ExpCargaDiscapacidaExistenteCmd : AbstractCmd
    {
        private NinoDto ninoDto = new NinoDto();
        /// <summary>
        /// Filled only by PerformOperation. Each run adds two tables with fixed names, and a
        /// DataSet rejects a duplicate table name, so one instance supports one run.
        /// </summary>
        DataSet dsDiscapacidadesPadecidasE = new DataSet();

        DataSet dsDiscapacidadesE = new DataSet();
        DataSet dsGruposDiscapacidadesE = new DataSet();
        DataTable dtDiscapacidadesE = new DataTable();
        DataTable dtGruposDiscapacidadesE = new DataTable();

        public ExpCargaDiscapacidaExistenteCmd(NinoDto dtoNino)
		{
            ninoDto = dtoNino;
            bIsEncrypted = true;            
		}
		protected override string GetName()
		{
			return "ExpCargaDiscapacidaExistenteCmd";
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

            dsDiscapacidadesE = discapaidades.DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP(ninoDto);
            dsGruposDiscapacidadesE = discapaidades.DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP(ninoDto);

            // The DataView only leads back to its Table. The renaming therefore applies to the
            // table inside the DAO's DataSet, which GetDsDiscapacidadesE also returns.
            DataView drDiscapacidades = new DataView(dsDiscapacidadesE.Tables[0]);
            dtDiscapacidadesE = drDiscapacidades.Table;
            dtDiscapacidadesE.TableName = "DTDiscapacidades";
            DataView drGrupoDiscapacidades = new DataView(dsGruposDiscapacidadesE.Tables[0]);
            dtGruposDiscapacidadesE = drGrupoDiscapacidades.Table;
            dtGruposDiscapacidadesE.TableName = "DTGruposDiscapacidades";

            // Copies are added because a DataTable can belong to only one DataSet, and the
            // originals still sit in the DAO's DataSets.
            dsDiscapacidadesPadecidasE.Tables.Add(dtDiscapacidadesE.Copy());
            dsDiscapacidadesPadecidasE.Tables.Add(dtGruposDiscapacidadesE.Copy());
            // The group table is the parent, so both tables need a CveGrupoDiscapacidad column.
            // Each disability's group key must also appear in the group table, or Relations.Add
            // throws when it creates its constraints.
            dsDiscapacidadesPadecidasE.Relations.Add("GpToDis", dsDiscapacidadesPadecidasE.Tables["DTGruposDiscapacidades"].Columns["CveGrupoDiscapacidad"],
            dsDiscapacidadesPadecidasE.Tables["DTDiscapacidades"].Columns["CveGrupoDiscapacidad"]);  

            return resultado;
        }
        

        public DataSet GetDsDiscapacidadesE()
        {
            return dsDiscapacidadesE;
        }

        public DataSet GetDsDiscapacidadesGruposE()
        {
            return dsGruposDiscapacidadesE;
        }

        public DataSet GetDiscapacidadesPadecidasE()
        {
            return dsDiscapacidadesPadecidasE;
        }
    }
}
