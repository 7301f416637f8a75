/*
 * Checks that the data-access readers turn a single DataRow into a transfer object by column name,
 * and that the validator lets a disabled control pass. Each test builds an in-memory DataTable
 * with one row and hands that row straight to the DAO, so no database is involved.
 */
using System;
using System.Data;
using Lifespan.AsbestosModule;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    public class ModulesTests
    {
        [Fact]
        public void RatesDataIsReadByColumnNameAndNullsTakeDefaults()
        {
            DataTable table = new DataTable();
            table.Columns.Add("RatesDataCode", typeof(int));
            table.Columns.Add("Cost", typeof(double));
            table.Columns.Add("Life", typeof(string));
            table.Columns.Add("DH2Key3", typeof(bool));
            table.Columns.Add("UOM", typeof(string));
            // Cost and UOM are DBNull and DH2Key4 has no column at all. The asserts expect 0.0, an
            // empty string and false for them, and the text "25" must come back as the short 25.
            table.Rows.Add(7, DBNull.Value, "25", true, DBNull.Value);

            RatesData rates = new RatesDao().DataRowToRatesData(table.Rows[0]);

            Assert.Equal(7, rates.RatesDataCode);
            Assert.Equal(0.0, rates.Cost);
            Assert.Equal((short)25, rates.Life);
            Assert.True(rates.DH2Key3);
            Assert.False(rates.DH2Key4);
            Assert.Equal(string.Empty, rates.UOM);
        }

        [Fact]
        public void AsbestosRowIsReadWhateverTheCaseOfItsColumnNames()
        {
            DataTable table = new DataTable();
            table.Columns.Add("AsbestosHeaderCode", typeof(int));
            // These column names differ from the property names only in letter case, as
            // MAdescription1 against MADescription1 and PAscore2 against PAScore2.
            table.Columns.Add("MAdescription1", typeof(string));
            table.Columns.Add("PAscore2", typeof(int));
            table.Columns.Add("NextReviewDate", typeof(DateTime));
            table.Rows.Add(3, "Asbestos cement", 2, DBNull.Value);

            Asbestos asbestos = new AsbestosDao().ReadDataRow(table.Rows[0]);

            Assert.Equal(3, asbestos.AsbestosHeaderCode);
            Assert.Equal("Asbestos cement", asbestos.MADescription1);
            Assert.Equal(2, asbestos.PAScore2);
            // The DBNull review date must come back as null, not as a default DateTime.
            Assert.Null(asbestos.NextReviewDate);
        }

        [Fact]
        public void FireProtectorPriorityLockedUnderNotApplicableDoesNotBlockSaving()
        {
            var validator = new Lifespan.Core.Validator();
            // The ComboBox is created disabled, and ValidateControls is expected to return true
            // with it registered.
            validator.Add(new System.Windows.Forms.ComboBox { Enabled = false }, Lifespan.Core.Validator.InputType.FreeText, "Priority", 1);
            Assert.True(validator.ValidateControls());
        }
    }
}
