/*
 * Twelve window rows on the RdSAP 2005 modify form share one rule, kept in WindowLocationChanged.
 * Each row's location handler passes its own type combo, area box and rooflight checkbox to that
 * method. The remaining handlers forward the main window area, the main double glazing percentage
 * and the two extension wall constructions to the form's WindowAreaChanged,
 * DoubleGlazingPercentageChanged and FillWallInsulation helpers.
 */
using System;
using System.Windows.Forms;

namespace Lifespan
{
    public partial class FormRdSAP2005_Modify
    {
        /// <summary>
        /// Keeps one window row in step with its location: "Not Applicable" locks the type, area
        /// and rooflight; any other location offers the window types with the double glazing
        /// year of the region (keeping a type already chosen).
        /// </summary>
        private void WindowLocationChanged(ComboBox cbWindowLocation, ComboBox cbWindowType, TextBox tbWindowArea, CheckBox chRooflight)
        {
            // The match is exact and case-sensitive, so any other text, including an empty
            // location, takes the else branch and enables the row.
            if (cbWindowLocation.Text == "Not Applicable")
            {
                SAP2005General.MakeListNA(ref cbWindowType);
                // The area is zeroed before the box is disabled, so an area typed earlier cannot
                // stay in a locked row.
                tbWindowArea.Text = "0";
                SAP2005General.EnableTB(ref tbWindowArea, false);
                // The rooflight is cleared as well as disabled, so a hidden tick cannot survive.
                // It is not restored when a real location is picked again.
                chRooflight.Checked = false;
                chRooflight.Enabled = false;
            }
            else
            {
                // The region text picks the year. "Scotland" uses lsYearScotland and "Northern
                // Ireland" uses lsYearNI. Any other text, including empty, falls through to
                // lsYearEW.
                string strYear = PropertyRegion.Text == "Scotland" ? lsYearScotland : PropertyRegion.Text == "Northern Ireland" ? lsYearNI : lsYearEW;
                // The current type is read and passed through ChangeYear before FillListPA
                // rebuilds the items. SetCBText then puts the result back, so a chosen type
                // survives the refill.
                string strWindowType = ChangeYear(cbWindowType.Text);
                SAP2005General.FillListPA(ref cbWindowType, new string[] { "A] Double, Pre " + strYear, "B] Double, " + strYear + " or Later", "C] Double, Unknown Date", "D] Secondary", "E] Single", "F] Triple" });
                SAP2005General.SetCBText(ref cbWindowType, strWindowType);
                SAP2005General.EnableTB(ref tbWindowArea, true);
                chRooflight.Enabled = true;
            }
        }

        /// <summary>
        /// Rows 1 to 12 differ only in the four controls they pass. A row must hand over its own
        /// matching set, or it will change another row's controls.
        /// </summary>
        private void WindowLocation1_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation1, WindowType1, WindowArea1, Rooflight1);
        }

        private void WindowLocation2_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation2, WindowType2, WindowArea2, Rooflight2);
        }

        private void WindowLocation3_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation3, WindowType3, WindowArea3, Rooflight3);
        }

        private void WindowLocation4_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation4, WindowType4, WindowArea4, Rooflight4);
        }

        private void WindowLocation5_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation5, WindowType5, WindowArea5, Rooflight5);
        }

        private void WindowLocation6_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation6, WindowType6, WindowArea6, Rooflight6);
        }

        private void WindowLocation7_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation7, WindowType7, WindowArea7, Rooflight7);
        }

        private void WindowLocation8_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation8, WindowType8, WindowArea8, Rooflight8);
        }

        private void WindowLocation9_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation9, WindowType9, WindowArea9, Rooflight9);
        }

        private void WindowLocation10_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation10, WindowType10, WindowArea10, Rooflight10);
        }

        private void WindowLocation11_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation11, WindowType11, WindowArea11, Rooflight11);
        }

        private void WindowLocation12_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowLocationChanged(WindowLocation12, WindowType12, WindowArea12, Rooflight12);
        }

        private void WindowAreaMain_SelectedIndexChanged(object sender, EventArgs e)
        {
            WindowAreaChanged(WindowAreaMain, DoubleGlazingTypeMain, DoubleGlazingMultipleMain, DoubleGlazingPercentageMain, DoubleGlazingInstalledMain);
        }

        private void DoubleGlazingPercentageMain_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Unlike the area handler above, this helper takes its three controls by ref.
            DoubleGlazingPercentageChanged(ref DoubleGlazingPercentageMain, ref DoubleGlazingTypeMain, ref DoubleGlazingInstalledMain);
        }

        private void WallConstructionExtension_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Both extension handlers reuse one filler, each with its own construction and
            // insulation pair.
            FillWallInsulation(WallConstructionExtension, WallInsulationExtension);
        }

        private void WallConstructionExtension2_SelectedIndexChanged(object sender, EventArgs e)
        {
            FillWallInsulation(WallConstructionExtension2, WallInsulationExtension2);
        }
    }
}
