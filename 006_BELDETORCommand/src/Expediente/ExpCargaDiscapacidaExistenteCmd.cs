using System.Data;

using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpCargaDiscapacidaExistenteCmd
  /// Hereda: AbstractCmd.cs
  /// Propósito: Comando que realiza la consulta para obtener la discapacidades y existentes en Catalogos.
  /// </summary>
  public class ExpCargaDiscapacidaExistenteCmd : AbstractCmd
  {
    //--------------------------------------------------------------------
    // Declaración de Variables Externas al Método
    //--------------------------------------------------------------------
    //Entrada
    NinoDto ninoDto = new NinoDto();

    //Salida
    DataSet dsDiscapacidadesPadecidasE = new DataSet();
    /// <summary>
    /// Returned as it is by GetDsDiscapacidadesE. Its first table is renamed below, because the
    /// view hands back that same table.
    /// </summary>
    DataSet dsDiscapacidadesE = new DataSet();
    DataSet dsGruposDiscapacidadesE = new DataSet();

    //Datasource
    DataTable dtDiscapacidadesE = new DataTable();
    DataTable dtGruposDiscapacidadesE = new DataTable();

    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dtoNino">Recibe como objeto un NinoDto</param>
    public ExpCargaDiscapacidaExistenteCmd(NinoDto dtoNino) { ninoDto = dtoNino; bIsEncrypted = true; }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCargaDiscapacidaExistenteCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return ninoDto.ToString(); }



    /// <summary>
    /// Método que indica si se utilizara transaccionalidad.
    /// </summary>
    /// <returns>Retorna si el comando es transaccional true/false</returns>
    protected override bool IsTransactional() { return false; }


    /// <summary>
    /// Método para validar lo ingresado por el usuario.
    /// </summary>
    /// <returns>Retorna resultado de la validación true/false</returns>
    protected override bool IsValidInput() { return true; }

    //--------------------------------------------------------------------
    // Perform
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que ejecuta la operación
    /// </summary>
    /// <returns>Retorna si la operación se ejecuto con True o False</returns>
    protected override bool PerformOperation()
    {
      bool bReturn = true;

      DiscapacidadDao discapacidadDao = new DiscapacidadDao(sqlConnection, sqlTransaction);

      ninoDto.sCURPNino = ninoDto.sCURPNino;
      
      // Both catalogue searches are keyed by the same child DTO.
      dsDiscapacidadesE = discapacidadDao.DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP(ninoDto);
      dsGruposDiscapacidadesE = discapacidadDao.DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP(ninoDto);

      // Tables[0] throws if the DAO returns a DataSet with no tables. The view's Table is the
      // original table, not a copy.
      DataView dv = new DataView(dsDiscapacidadesE.Tables[0]);
      dtDiscapacidadesE = dv.Table;
      // These names must match the ones used in the relation lookup at the end.
      dtDiscapacidadesE.TableName = "DTDiscapacidades";

      DataView dv2 = new DataView(dsGruposDiscapacidadesE.Tables[0]);
      dtGruposDiscapacidadesE = dv2.Table;
      dtGruposDiscapacidadesE.TableName = "DTGruposDiscapacidades";


      // Copies are added because a DataTable belongs to only one DataSet. Running twice on the
      // same instance would add tables with duplicate names to this field.
      dsDiscapacidadesPadecidasE.Tables.Add(dtDiscapacidadesE.Copy());
      dsDiscapacidadesPadecidasE.Tables.Add(dtGruposDiscapacidadesE.Copy());
      // Group rows are the parent and disability rows the child, on CveGrupoDiscapacidad. The
      // relation adds a unique key on the group column and a foreign key on the child. Duplicated
      // group keys, or orphan disabilities, make this throw.
      dsDiscapacidadesPadecidasE.Relations.Add("GpToDis", dsDiscapacidadesPadecidasE.Tables["DTGruposDiscapacidades"].Columns["CveGrupoDiscapacidad"], dsDiscapacidadesPadecidasE.Tables["DTDiscapacidades"].Columns["CveGrupoDiscapacidad"]);


      return bReturn;
    }


    /// <summary>
    /// Método que regresa el listado de discapacidades existentes
    /// </summary>
    /// <returns>DataSet con el listado de discapacidades</returns>
    public DataSet GetDsDiscapacidadesE()
    {
      return dsDiscapacidadesE;
    }

    /// <summary>
    /// Método que regresa el listado de grupos de discapacidades existentes
    /// </summary>
    /// <returns>DataSet con el listado de grupos</returns>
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
