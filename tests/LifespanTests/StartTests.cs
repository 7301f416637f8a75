using System;
using System.Linq;
using Lifespan;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    public class StartTests
    {
        [Fact]
        public void FormattedAddressLeavesOutEmptyParts()
        {
            Address address = new Address { Address1 = "1 High Street", Address2 = " ", Town = "Cardiff", Postcode = "CF10 1AA" };
            Assert.Equal("1 High Street, Cardiff, CF10 1AA", address.FormattedAddress);
            Assert.Equal("", new Address().FormattedAddress);
        }

        [Fact]
        public void CarbonInHomesChartsWindowBuilds()
        {
            // The designer brackets each chart with ISupportInitialize.BeginInit/EndInit and sets the icon.
            using (FormRdSAP2009_ALTAZO_Charts form = new FormRdSAP2009_ALTAZO_Charts())
                Assert.NotNull(form.Icon);
        }

        [Fact]
        public void CarbonInHomesListsHoldTheValuesTheFormComparesWith()
        {
            using (FormRdSAP2009_ALTAZO form = new FormRdSAP2009_ALTAZO())
            {
                System.Windows.Forms.ComboBox type = (System.Windows.Forms.ComboBox)form.Controls.Find("AssessmentType", true)[0];
                System.Windows.Forms.ComboBox subset = (System.Windows.Forms.ComboBox)form.Controls.Find("SubsetType", true)[0];
                Assert.Contains("Actual Assessment", type.Items.Cast<string>());
                Assert.Contains("Potential Assessment", type.Items.Cast<string>());
                Assert.Contains("All Properties", subset.Items.Cast<string>());
                Assert.Contains("District Name", subset.Items.Cast<string>());
            }
        }

        [Fact]
        public void BlankIndicativeCostIsSavedAsTheNumberThePortfolioFormReads()
        {
            using (FormRdSAP2009_ALTAZO_IndicativeCosts form = new FormRdSAP2009_ALTAZO_IndicativeCosts())
            {
                System.Reflection.MethodInfo sqlNumber = typeof(FormRdSAP2009_ALTAZO_IndicativeCosts).GetMethod("SqlNumber", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                Assert.Equal("0", sqlNumber.Invoke(form, new object[] { "" }));
                Assert.Equal("250", sqlNumber.Invoke(form, new object[] { "250" }));
            }
        }

        [Fact]
        public void RdSAP2005BatchApplyShowsEachFieldOnItsModesPageAndSaveOutsideThePages()
        {
            using (FormRdSAP2005_BatchApply form = new FormRdSAP2005_BatchApply())
            {
                Func<string, System.Windows.Forms.Control> field = name => (System.Windows.Forms.Control)typeof(FormRdSAP2005_BatchApply).GetField(name, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(form);
                System.Windows.Forms.Control wall = field("WallConstructionMain");
                Assert.Equal("Walls", wall.Parent.Parent.Parent.Text);
                Assert.Contains("Cavity", ((System.Windows.Forms.ComboBox)wall).Items.Cast<string>());
                Assert.IsNotType<System.Windows.Forms.TabPage>(field("Save").Parent.Parent);
            }
        }

        [Fact]
        public void ProjectManagementPackageWindowBuildsWithoutItsIconFile()
        {
            using (CustomReports_ProjectManagement form = new CustomReports_ProjectManagement())
                Assert.NotNull(form.Icon);
        }

        [Fact]
        public void AddressCloneCopiesTheFields()
        {
            Address address = new Address { UPRN = "100001", DistrictName = "North", SurveyDate = new DateTime(2010, 5, 1) };
            Address copy = (Address)address.Clone();
            Assert.Equal("100001", copy.UPRN);
            Assert.Equal("North", copy.DistrictName);
            Assert.Equal(address.SurveyDate, copy.SurveyDate);
        }

        [Fact]
        public void DateRangeIsWholeDays()
        {
            DateRangeDialog.DateRange range = new DateRangeDialog.DateRange(new DateTime(2010, 1, 2, 15, 30, 0), new DateTime(2010, 1, 5, 8, 0, 0));
            Assert.Equal(new DateTime(2010, 1, 2), range.Date1);
            Assert.Equal(new DateTime(2010, 1, 5), range.Date2);
            Assert.StartsWith(" BETWEEN convert(datetime, ", range.SQLValue);
        }

        [Fact]
        public void RawSortReplacesTheOrderAndEmptyGoesBackToUprn()
        {
            PropertyListQuery query = new PropertyListQuery();
            query.RawSort("[Postcode] DESC");
            Assert.Equal(" order by [Postcode] DESC", query.OrderBy);
            query.RawSort("");
            Assert.Equal(" order by [Surveys - Properties].[UPRN]", query.OrderBy);
        }
    }
}
