using System;
using System.Collections;
using System.Windows.Forms;

namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// Date, age and text helpers shared by the commands, DAOs and forms.
    /// </summary>
    public static class CommonUtils
    {
        /// <summary>
        /// Text between single quotes, as a SQL literal: "abc" gives "'abc'", "" gives "''".
        /// </summary>
        public static string toStr(string texto)
        {
            return "'" + texto + "'";
        }

        /// <summary>
        /// The year and month of a date as a quoted yyyyMM literal: 7 Mar 2019 gives "'201903'".
        /// The forms strip the quotes when they want the bare period.
        /// </summary>
        public static string toYearMonth(DateTime fecha)
        {
            return toStr(fecha.ToString("yyyyMM"));
        }

        /// <summary>
        /// Age between fechas[0] (the birth date) and fechas[1] (the date of reference), as whole
        /// units. modo 3 gives {years, months, days}, modo 2 {months, days}, modo 1 {days}. The
        /// dates may be DateTime values or date texts.
        /// </summary>
        public static ArrayList GetEdadNino(int modo, ArrayList fechas)
        {
            DateTime nacimiento = Convert.ToDateTime(fechas[0]).Date;
            DateTime referencia = Convert.ToDateTime(fechas[1]).Date;
            ArrayList resultado = new ArrayList();

            if (modo == 1)
            {
                resultado.Add((int)(referencia - nacimiento).TotalDays);
                return resultado;
            }

            // Whole months completed: the month is counted once the day of birth is reached.
            int meses = (referencia.Year - nacimiento.Year) * 12 + referencia.Month - nacimiento.Month;
            if (referencia.Day < nacimiento.Day)
                meses--;
            int dias = (referencia - nacimiento.AddMonths(meses)).Days;

            if (modo == 3)
            {
                resultado.Add(meses / 12);
                resultado.Add(meses % 12);
            }
            else
            {
                resultado.Add(meses);
            }
            resultado.Add(dias);
            return resultado;
        }

        /// <summary>
        /// The Monday of the week of the date (a Sunday belongs to the week that began on the
        /// Monday before it); the time is dropped.
        /// </summary>
        public static DateTime GetDateFirstDayWeek(DateTime fecha)
        {
            int desdeLunes = ((int)fecha.DayOfWeek + 6) % 7;
            return fecha.Date.AddDays(-desdeLunes);
        }

        /// <summary>
        /// The date that falls dias working days (Monday to Friday) after fecha.
        /// </summary>
        public static DateTime sumaDiasLaborales(int dias, DateTime fecha)
        {
            DateTime resultado = fecha;
            while (dias > 0)
            {
                resultado = resultado.AddDays(1);
                if (resultado.DayOfWeek != DayOfWeek.Saturday && resultado.DayOfWeek != DayOfWeek.Sunday)
                    dias--;
            }
            return resultado;
        }

        /// <summary>
        /// The omitted vaccines as the comma-separated list the vaccine procedures take: {3, 7}
        /// gives "3,7"; an empty or missing list gives "".
        /// </summary>
        public static string GetStrVacunasOmitidas(ArrayList vacunasOmitidas)
        {
            if (vacunasOmitidas == null)
                return "";
            string[] claves = new string[vacunasOmitidas.Count];
            for (int i = 0; i < vacunasOmitidas.Count; i++)
                claves[i] = Convert.ToString(vacunasOmitidas[i]);
            return String.Join(",", claves);
        }

        /// <summary>
        /// Shows the dates of column columna as day/month/year.
        /// </summary>
        public static void FormatDateGrid(DataGridView grid, int columna)
        {
            grid.Columns[columna].DefaultCellStyle.Format = "dd/MM/yyyy";
        }

        /// <summary>
        /// True, after telling the user, when another open window already holds the fingerprint
        /// capture (its own control named pbHuella, shown), since the scanner serves one window at a
        /// time. frmMain finds its MDI children's pbHuella too; those count as the child's.
        /// </summary>
        public static bool PantallaHuellaActiva(Form pantalla)
        {
            foreach (Form abierta in Application.OpenForms)
            {
                foreach (Control huella in abierta.Controls.Find("pbHuella", true))
                    if (abierta != pantalla && huella.FindForm() == abierta && huella.Visible)
                    {
                        MessageBox.Show("La captura de huella está activa en la pantalla \"" + abierta.Text + "\". Ciérrela antes de continuar.",
                            "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        return true;
                    }
            }
            return false;
        }
    }
}
