using System;
using System.Data.SqlClient;
using CSharp.Tests.DbAcceso;

namespace CSharp.Tests.DbPlaca
{
    /// <summary>
    /// Catalogue rows of the food planning that central would send (regimens, meal times, dishes,
    /// ingredients, menus, stock items), written through the SQL Server stand-in for the PlaCA tests
    /// with keys of 99xx, and removed after them.
    /// </summary>
    static class DatosPlaca
    {
        static SqlConnection Conexion()
        {
            ConexionBd.Asegura();
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            return new SqlConnection("Data Source=127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto)
                                     + ";Initial Catalog=BDSIAG;User ID=sa;Password=sa");
        }

        public static void Sql(string texto)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(texto, con))
            {
                con.Open();
                cmd.ExecuteNonQuery();
            }
        }

        public static int Entero(string texto)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(texto, con))
            {
                con.Open();
                return Convert.ToInt32(cmd.ExecuteScalar());
            }
        }

        /// <summary>
        /// Regimen 1 (infants, 0 to 5 months) with feed 1 (meal time 1) and regimen 3 (meal plan I, 12 to
        /// 17 months) with breakfast (meal time 13); a formula dish (9950) and a puree (9951) whose
        /// carrot (9911) has the substitutes 9970 (its group) and 9971 (another group); menus 1 to 40
        /// serve them. Breakfast's menu 41 (out of the numbered cycle) is a fruit drink (9952) of
        /// water and sugar, and apple (9980) goes into drinks.
        /// </summary>
        public static void Catalogos()
        {
            // The calendar's holidays near today are parked (BorraCatalogos puts them back), so the
            // planned menus fall Monday to Friday whatever the date the tests run.
            Sql("update dianolaborable set FechaProgramada = FechaProgramada + interval '1000 years' where FechaProgramada between current_date - 28 and current_date + 56");
            Sql("insert into tbl_pca_catregimenalimenticio values (1, 'LACTANTES I', '0 A 5 MESES', 0, 0, 5, 31), "
                + "(3, 'COMIDAS I', '12 A 17 MESES', 12, 0, 17, 31) on conflict do nothing");
            Sql("insert into tbl_pca_cattiempoalimentacion values (9901, 'TOMA PRUEBA'), (9902, 'DESAYUNO PRUEBA') on conflict do nothing");
            Sql("insert into tbl_pca_horarioalimentacion values (1, 1, 9901, '08:00', 0, 0, 'TOMA 1'), "
                + "(13, 3, 9902, '08:30', 200, 300, 'DESAYUNO') on conflict do nothing");
            Sql("insert into tbl_pca_catingrediente (iCveIngrediente, cDescripcion, iCveCatGrupoSustitucion) values "
                + "(9910, 'LECHE PRUEBA', null), (9911, 'ZANAHORIA PRUEBA', 9990), (9913, 'AGUA PRUEBA', null), (9914, 'AZUCAR PRUEBA', null)");
            Sql("insert into tbl_pca_catingredientesustitucion values (9970, 9990, 'CALABAZA PRUEBA'), (9971, 9991, 'PAN PRUEBA')");
            Sql("insert into tbl_pca_catplatillo values (9950, 'FORMULA PRUEBA', null, 80), (9951, 'PAPILLA PRUEBA', 2, 150), (9952, 'AGUA DE FRUTA PRUEBA', 1, 40)");
            Sql("insert into tbl_pca_platilloingrediente values (9950, 9910, 15, 15), (9951, 9911, 30, 30), (9952, 9913, 200, 200), (9952, 9914, 5, 5)");
            Sql("insert into tbl_pca_menu select 99000 + n, n, 1, 1, 1, 9950 from generate_series(1, 40) n");
            Sql("insert into tbl_pca_menu select 99100 + n, n, 1, 3, 13, 9951 from generate_series(1, 40) n");
            Sql("insert into tbl_pca_menu values (99201, null, 41, 3, 13, 9952)");
            Sql("insert into tbl_pca_catfrutas values (9980, 'MANZANA PRUEBA', 0.5, 0.25, 1, null, 1)");
        }

        public static void BorraCatalogos()
        {
            Sql("update dianolaborable set FechaProgramada = FechaProgramada - interval '1000 years' where FechaProgramada >= '3000-01-01'");
            Sql("delete from tbl_pca_catfrutas where iCveCatFrutas = 9980");
            Sql("delete from tbl_pca_menu where iCveMenu between 99000 and 99299");
            Sql("delete from tbl_pca_platilloingrediente where iCveCatPlatillo in (9950, 9951, 9952)");
            Sql("delete from tbl_pca_catplatillo where iCveCatPlatillo in (9950, 9951, 9952)");
            Sql("delete from tbl_pca_catingredientesustitucion where iCveCatIngredienteSustitucion in (9970, 9971)");
            Sql("delete from tbl_pca_catingrediente where iCveIngrediente in (9910, 9911, 9913, 9914)");
            Sql("delete from tbl_pca_horarioalimentacion where iCveCatTiempoAlimentacion in (9901, 9902)");
            Sql("delete from tbl_pca_cattiempoalimentacion where iCveCatTiempoAlimentacion in (9901, 9902)");
            Sql("delete from tbl_pca_catregimenalimenticio where cEdad in ('0 A 5 MESES', '12 A 17 MESES')");
        }
    }
}
