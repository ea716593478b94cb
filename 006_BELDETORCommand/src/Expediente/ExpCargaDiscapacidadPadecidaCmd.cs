using System.Data;

using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpCargaDiscapacidadPadecidaCmd.cs
  /// Hereda: AbstractCmd.cs
  /// Propósito: Comando que realiza la consulta para obtenes los datos grabados de discapacidades padecias por el Niño.
  /// </summary>
  public class ExpCargaDiscapacidadPadecidaCmd : AbstractCmd
  {
    //--------------------------------------------------------------------
    // Declaración de Variables Externas al Método
    //--------------------------------------------------------------------
    //Entrada
    NinoDto ninoDto = new NinoDto();

    //Salida

    DataSet dsDiscapacidadesPadecidas = new DataSet();
    /// <summary>
    /// Returned as it is by GetDsDiscapacidades. The rename below also changes the name of its
    /// first table.
    /// </summary>
    DataSet dsDiscapacidades = new DataSet();
    DataSet dsGruposDiscapacidades = new DataSet();
    //Datasource
    DataTable dtDiscapacidades = new DataTable();
    DataTable dtGruposDiscapacidades = new DataTable();


    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dtoNino">Recibe como objeto un NinoDto</param>
    public ExpCargaDiscapacidadPadecidaCmd(NinoDto dtoNino) { ninoDto = dtoNino; bIsEncrypted = true; }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCargaDiscapacidadPadecidaCmd"; }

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
      // Both searches use the same child key.
      dsDiscapacidades = discapacidadDao.DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP(ninoDto);
      dsGruposDiscapacidades = discapacidadDao.DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP(ninoDto);

      // Tables[0] throws if the DAO returns a DataSet with no tables. DataView.Table is the
      // underlying table itself, not a copy.
      DataView dv = new DataView(dsDiscapacidades.Tables[0]);
      dtDiscapacidades = dv.Table;
      // The names set here are the ones the relation lookup below depends on.
      dtDiscapacidades.TableName = "DTDiscapacidades";

      DataView dv2 = new DataView(dsGruposDiscapacidades.Tables[0]);
      dtGruposDiscapacidades = dv2.Table;
      dtGruposDiscapacidades.TableName = "DTGruposDiscapacidades";

      // Copies are added because a DataTable can belong to only one DataSet. Tables go into a
      // field, so a second run on the same instance would fail on duplicate table names.
      dsDiscapacidadesPadecidas.Tables.Add(dtDiscapacidades.Copy());
      dsDiscapacidadesPadecidas.Tables.Add(dtGruposDiscapacidades.Copy());
      // Groups are the parent and disabilities the child, joined on CveGrupoDiscapacidad. Adding
      // the relation also adds constraints. Duplicate group keys, or a disability whose group is
      // absent, make this throw, and both columns must exist with the same type.
      dsDiscapacidadesPadecidas.Relations.Add("GpToDis", dsDiscapacidadesPadecidas.Tables["DTGruposDiscapacidades"].Columns["CveGrupoDiscapacidad"], dsDiscapacidadesPadecidas.Tables["DTDiscapacidades"].Columns["CveGrupoDiscapacidad"]);



      return bReturn;
    }


    /// <summary>
    /// Método que regresa el listado de discapacidades padecidas
    /// </summary>
    /// <returns>DataSet con el listado de discapacidades</returns>
    public DataSet GetDsDiscapacidades()
    {
      return dsDiscapacidades;
    }

    /// <summary>
    /// Método que regresa el listado de grupos de discapacidades padecidas
    /// </summary>
    /// <returns>DataSet con el listado de grupos</returns>
    public DataSet GetDsDiscapacidadesGrupos()
    {
      return dsGruposDiscapacidades;
    }

    public DataSet GetDiscapacidadesPadecidas()
    {
      return dsDiscapacidadesPadecidas;
    }
  }
}
