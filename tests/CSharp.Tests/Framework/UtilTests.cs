/*
 * Checks helpers from the framework's Util library: the DBNullToNotNull fallbacks for null
 * columns, ListToTable's copy of a DTO list into a DataTable, a Cryptography round trip, and
 * CommonUtils date arithmetic. Each test builds its own input in memory, so the tests share no
 * state and can run in any order.
 */
using System;
using System.Collections;
using System.Data;
using BELDETOR.Framework.Util;
using Xunit;

namespace CSharp.Tests.Framework
{
    public class UtilTests
    {
        [Fact]
        public void DBNullToNotNullGivesEmptyValuesForNulls()
        {
            // Every column is typed and matches one reader getter, so the single row of DBNull
            // values exercises each getter's empty fallback in column order.
            DataTable table = new DataTable();
            table.Columns.Add("sNombre", typeof(string));
            table.Columns.Add("iCve", typeof(int));
            table.Columns.Add("bActivo", typeof(bool));
            table.Columns.Add("dFecha", typeof(DateTime));
            table.Columns.Add("btFoto", typeof(byte[]));
            table.Rows.Add(DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value);

            using (DataTableReader reader = table.CreateDataReader())
            {
                reader.Read();
                // i++ walks the columns in the order they were added; reordering the Add calls
                // above would pair getters with the wrong columns.
                int i = 0;
                Assert.Equal("", DBNullToNotNull.GetString(reader, i++));
                Assert.Equal(0, DBNullToNotNull.GetInt(reader, i++));
                Assert.False(DBNullToNotNull.GetBool(reader, i++));
                Assert.Equal(DateTime.MinValue, DBNullToNotNull.GetDateTime(reader, i++));
                Assert.Null(DBNullToNotNull.GetByte(reader, i++));
            }
            // The DataRow overload reads by column name after the reader is disposed; the row
            // still holds DBNull, and the expected fallback is 0m.
            Assert.Equal(0m, DBNullToNotNull.GetDecimal(table.Rows[0], "iCve"));
        }

        [Fact]
        public void ListToDatatableKeepsATutorsPhoto()
        {
            var tutor = new BELDETOR.Dto.AseguradoDto { sNSS = "99887766554", btFoto = new byte[] { 1, 2, 3 } };

            DataTable table = ListToTable<BELDETOR.Dto.AseguradoDto>.ListToDatatable(new System.Collections.Generic.List<BELDETOR.Dto.AseguradoDto> { tutor });

            Assert.Equal("99887766554", table.Rows[0]["sNSS"]);
            // Assert.Equal compares the byte arrays element by element, so this passes whether the
            // cell holds the same array or a copy of it.
            Assert.Equal(new byte[] { 1, 2, 3 }, table.Rows[0]["btFoto"]);
        }

        [Fact]
        public void ConnXmlValuesDecryptWithTheSameKeyAndIv()
        {
            // Decrypt runs on a second instance, so the round trip holds only if both instances
            // derive the same key from the same two arguments.
            string cifrado = new Cryptography("<CRYPTO_PASSWORD>", "<CRYPTO_SALT>").Encrypt("127.0.0.1,14330");

            Assert.NotEqual("127.0.0.1,14330", cifrado);
            Assert.Equal("127.0.0.1,14330", new Cryptography("<CRYPTO_PASSWORD>", "<CRYPTO_SALT>").Decrypt(cifrado));
        }

        [Fact]
        public void AgeCountsAMonthOnlyOnceItsDayIsReached()
        {
            // From 20 May 2020 to 19 May 2023 the third birthday is one day short, so the age is 2
            // years and 11 months; the days run from 20 Apr 2023 to 19 May 2023, which is 29.
            ArrayList edad = CommonUtils.GetEdadNino(3, new ArrayList { new DateTime(2020, 5, 20), new DateTime(2023, 5, 19) });

            Assert.Equal(2, edad[0]);
            Assert.Equal(11, edad[1]);
            Assert.Equal(29, edad[2]);
        }

        [Fact]
        public void WeekAndWorkingDayRules()
        {
            // Sunday 16 Jun 2024 belongs to the week of Monday 10 Jun.
            Assert.Equal(new DateTime(2024, 6, 10), CommonUtils.GetDateFirstDayWeek(new DateTime(2024, 6, 16, 18, 30, 0)));
            // Seven working days from Friday 14 Jun skip two weekends.
            Assert.Equal(new DateTime(2024, 6, 25), CommonUtils.sumaDiasLaborales(7, new DateTime(2024, 6, 14)));
            // The expected string carries the single quotes as part of its value.
            Assert.Equal("'202406'", CommonUtils.toYearMonth(new DateTime(2024, 6, 14)));
        }
    }
}
