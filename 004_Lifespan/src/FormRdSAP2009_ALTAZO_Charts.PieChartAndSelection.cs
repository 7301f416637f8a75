/*
 * Builds the pie charts that split one chosen energy measure into heating, hot water, lighting and
 * cooling, and handles clicks and hover on five summary charts and a dwelling-count label. A click
 * handler first adjusts the tab pages by their current count, then stores the chosen measure in
 * intEnergyDataType. It then calls ChangeChartSelection to highlight the clicked summary chart and
 * redraws the detail charts through RefreshBarChart and RefreshPieChart. Hover handlers tint a
 * summary chart unless it is the selected one; leaving it calls ChangeChartSelection to restore
 * every colour. All these methods share intEnergyDataType, objResults and the colour fields, so a
 * handler must set intEnergyDataType before any refresh that reads it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using dotnetCHARTING.WinForms;
using RdSAP2009;
using Lifespan.Core;

namespace Lifespan
{
    public partial class FormRdSAP2009_ALTAZO_Charts : Form
    {
        /// <summary>
        /// Fills objChart with one pie series of up to four slices, taken from objResults for the
        /// given source type. The header and subtitle come from the matching total. Only the nine
        /// source types have cases. For any other type both titles stay empty and dblValue stays 0,
        /// so no slice is added and the chart is redrawn empty. objChart is only configured through
        /// its members and is never reassigned here.
        /// </summary>
        private void RefreshPieChart(ref Chart objChart, EnergyDataType intType)
        {
            SAP2009General objGeneral = new SAP2009General();
            SeriesCollection objSeriesCollecton = new SeriesCollection();
            Series objSeries = null;
            Element objElement;
            string strSubTitle = "";
            string strTitle = "";
            double dblValue = 0;
            // Sets the folder name the charting library is given for its temporary files.
            objChart.TempDirectory = "temp";
            // The four colours are set on the chart itself; the per-slice code below sets only
            // hatching, never colour.
            objChart.Palette = new Color[] { objRed, objOrange, objGreen, objBlue };
            // The format string sets the subtitle's precision. N1 turns 12.345 into 12.3, N0
            // rounds to a whole number, and N2 keeps two decimals. C0 and C2 format currency in
            // the current culture with zero or two decimals.
            switch (intType)
            {
                case EnergyDataType.CO2emissionsSource:
                    strTitle = "Breakdown of Current Total CO₂ Emissions";
                    strSubTitle = "Current Total CO₂ Emissions = " + objResults.Current_CO2emissions.ToString("N1") + " tonnes per year";
                    break;
                case EnergyDataType.EnergyCostSource:
                    strTitle = "Breakdown of Current Total Energy Cost";
                    strSubTitle = "Current Total Energy Cost = " + objResults.Current_EnergyCost.ToString("C0") + " per year";
                    break;
                case EnergyDataType.PrimaryEnergySource:
                    strTitle = "Breakdown of Current Total Energy Use";
                    strSubTitle = "Current Total Energy Use = " + objResults.Current_PrimaryEnergy.ToString("N0") + " kWh per year";
                    break;
                case EnergyDataType.CO2emissionsSourceD:
                    strTitle = "Breakdown of Current CO₂ Emissions (per dwelling)";
                    strSubTitle = "Current CO₂ Emissions (per dwelling) = " + objResults.Current_CO2emissionsD.ToString("N2") + " tonnes per year";
                    break;
                case EnergyDataType.EnergyCostSourceD:
                    strTitle = "Breakdown of Current Energy Cost (per dwellling)";
                    strSubTitle = "Current Energy Cost (per dwelling) = " + objResults.Current_EnergyCostD.ToString("C2") + " per year";
                    break;
                case EnergyDataType.PrimaryEnergySourceD:
                    strTitle = "Breakdown of Current Energy Use (per dwelling)";
                    strSubTitle = "Current Energy Use (per dwelling) = " + objResults.Current_PrimaryEnergyD.ToString("N2") + " kWh per year";
                    break;
                // The per-m² cases use "(per dwelling)" in the subtitle text and "kg" as the CO₂
                // unit, and show their figures to two decimals.
                case EnergyDataType.CO2emissionsSourceM2:
                    strTitle = "Breakdown of Current CO₂ Emissions (per m²)";
                    strSubTitle = "Current CO₂ Emissions (per dwelling) = " + objResults.Current_CO2emissionsM2.ToString("N2") + " kg per year";
                    break;
                case EnergyDataType.EnergyCostSourceM2:
                    strTitle = "Breakdown of Current Energy Cost (per m²)";
                    strSubTitle = "Current Energy Cost (per dwelling) = " + objResults.Current_EnergyCostM2.ToString("C2") + " per year";
                    break;
                case EnergyDataType.PrimaryEnergySourceM2:
                    strTitle = "Breakdown of Current Energy Use (per m²)";
                    strSubTitle = "Current Energy Use (per dwelling) = " + objResults.Current_PrimaryEnergyM2.ToString("N2") + " kWh per year";
                    break;
            }
            objChart.Type = ChartType.Pie;
            // Reads the checkbox at build time; Chart3D_CheckedChanged later flips Use3D on
            // existing charts without rebuilding them.
            objChart.Use3D = Chart3D.Checked;
            objChart.Background.Color = Color.WhiteSmoke;
            objChart.BorderStyle = BorderStyle.None;
            objChart.ChartArea.Padding = 80;
            // The hatch palette follows the same checkbox that adds hatching to each slice further
            // down.
            objChart.ShadingEffectMode = ShadingEffectMode.Two;
            //Hatch
            if (ChartHatched.Checked)
            {
                objChart.HatchStylePaletteName = HatchStylePalette.One;
            }
            else
            {
                objChart.HatchStylePaletteName = HatchStylePalette.None;
            }
            //Plot Area
            objChart.ChartArea.ClearColors();
            // The plot area gets a gradient built from the shared objGrad1, objGrad2 and dblAngle
            // fields, after any earlier colours are cleared.
            objChart.ChartArea.Background = new Background(objGrad1, objGrad2, dblAngle);
            objChart.ChartArea.Line.Color = objLineColor;
            objChart.XAxis.DefaultTick.GridLine.Color = objGridColor;
            objChart.YAxis.DefaultTick.GridLine.Color = objGridColor;
            objChart.XAxis.DefaultTick.GridLine.DashStyle = DashStyle.Dot;
            objChart.YAxis.DefaultTick.GridLine.DashStyle = DashStyle.Dot;
            objChart.TitleBox.Position = TitleBoxPosition.Center;
            objChart.TitleBox.CornerTopLeft = BoxCorner.Round;
            objChart.TitleBox.CornerTopRight = BoxCorner.Round;
            // The TitleBox label shows the subtitle with the formatted total, while the
            // HeaderLabel set below shows the main title.
            objChart.TitleBox.Label.Text = strSubTitle;
            objChart.TitleBox.Label.Font = new Font("Arial", 10, FontStyle.Bold);
            objChart.TitleBox.Label.Color = Color.MidnightBlue;
            objChart.TitleBox.Background.Color = objBackgroundColor;
            objChart.TitleBox.HeaderLabel = new dotnetCHARTING.WinForms.Label(strTitle, new Font("Arial", 14, FontStyle.Bold));
            objChart.TitleBox.HeaderLabel.Alignment = StringAlignment.Center;
            objChart.TitleBox.HeaderLabel.Color = Color.MidnightBlue;
            objChart.TitleBox.HeaderBackground.Color = Color.White;
            // With the legend hidden, each slice is identified only by the header of its own
            // annotation.
            objChart.LegendBox.Visible = false;
            // A single series holds every slice of the pie.
            objSeries = new Series();
            string strALTAZOSource = "";
            // The counter x picks the end use: 1 heating, 2 hot water, 3 lighting, 4 cooling. The
            // same mapping is used twice, once to fetch the value and once for the slice name, so
            // both lists must keep the same order.
            for (int x = 1; x <= 4; x++)
            {
                // For each of the nine source types, all four branches assign dblValue. A value
                // from the previous pass is therefore always overwritten before it is tested.
                switch (intType)
                {
                    case EnergyDataType.CO2emissionsSource:
                        if (x == 1)
                        {
                            dblValue = objResults.CO2emissionsHeating;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.CO2emissionsWater;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.CO2emissionsLighting;
                        }
                        else
                        {
                            dblValue = objResults.CO2emissionsCooling;
                        }
                        break;
                    case EnergyDataType.EnergyCostSource:
                        if (x == 1)
                        {
                            dblValue = objResults.EnergyCostHeating;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.EnergyCostWater;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.EnergyCostLighting;
                        }
                        else
                        {
                            dblValue = objResults.EnergyCostCooling;
                        }
                        break;
                    case EnergyDataType.PrimaryEnergySource:
                        if (x == 1)
                        {
                            dblValue = objResults.PrimaryEnergyHeating;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.PrimaryEnergyWater;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.PrimaryEnergyLighting;
                        }
                        else
                        {
                            dblValue = objResults.PrimaryEnergyCooling;
                        }
                        break;
                    case EnergyDataType.CO2emissionsSourceD:
                        if (x == 1)
                        {
                            dblValue = objResults.CO2emissionsHeatingD;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.CO2emissionsWaterD;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.CO2emissionsLightingD;
                        }
                        else
                        {
                            dblValue = objResults.CO2emissionsCoolingD;
                        }
                        break;
                    case EnergyDataType.EnergyCostSourceD:
                        if (x == 1)
                        {
                            dblValue = objResults.EnergyCostHeatingD;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.EnergyCostWaterD;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.EnergyCostLightingD;
                        }
                        else
                        {
                            dblValue = objResults.EnergyCostCoolingD;
                        }
                        break;
                    case EnergyDataType.PrimaryEnergySourceD:
                        if (x == 1)
                        {
                            dblValue = objResults.PrimaryEnergyHeatingD;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.PrimaryEnergyWaterD;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.PrimaryEnergyLightingD;
                        }
                        else
                        {
                            dblValue = objResults.PrimaryEnergyCoolingD;
                        }
                        break;
                    case EnergyDataType.CO2emissionsSourceM2:
                        if (x == 1)
                        {
                            dblValue = objResults.CO2emissionsHeatingM2;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.CO2emissionsWaterM2;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.CO2emissionsLightingM2;
                        }
                        else
                        {
                            dblValue = objResults.CO2emissionsCoolingM2;
                        }
                        break;
                    case EnergyDataType.EnergyCostSourceM2:
                        if (x == 1)
                        {
                            dblValue = objResults.EnergyCostHeatingM2;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.EnergyCostWaterM2;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.EnergyCostLightingM2;
                        }
                        else
                        {
                            dblValue = objResults.EnergyCostCoolingM2;
                        }
                        break;
                    case EnergyDataType.PrimaryEnergySourceM2:
                        if (x == 1)
                        {
                            dblValue = objResults.PrimaryEnergyHeatingM2;
                        }
                        else if (x == 2)
                        {
                            dblValue = objResults.PrimaryEnergyWaterM2;
                        }
                        else if (x == 3)
                        {
                            dblValue = objResults.PrimaryEnergyLightingM2;
                        }
                        else
                        {
                            dblValue = objResults.PrimaryEnergyCoolingM2;
                        }
                        break;
                }
                // Only positive values become slices. If cooling is 0, for example, the pie shows
                // three slices; if all four are 0 or less, the series stays empty.
                if (dblValue > 0)
                {
                    if (x == 1)
                    {
                        strALTAZOSource = "Heating";
                    }
                    else if (x == 2)
                    {
                        strALTAZOSource = "Hot Water";
                    }
                    else if (x == 3)
                    {
                        strALTAZOSource = "Lighting";
                    }
                    else
                    {
                        strALTAZOSource = "Cooling";
                    }
                    // The slice name is the end-use text, and it also heads the slice's
                    // annotation.
                    objElement = new Element(strALTAZOSource);
                    // The hatch colour's alpha is 100 out of 255, so the light grey pattern is
                    // partly transparent over the slice colour.
                    if (ChartHatched.Checked)
                    {
                        objElement.HatchStyle = HatchStyle.LightUpwardDiagonal;
                        objElement.HatchColor = Color.FromArgb(100, Color.LightGray);
                    }
                    // The slice size is the raw value. Its share of the pie comes from the library
                    // comparing it with the other positive values, not from the stored total.
                    objElement.YValue = dblValue;
                    objElement.Annotation = new Annotation();
                    objElement.Annotation.DynamicSize = true;
                    objElement.Annotation.Background.Color = objAnnotationColor;
                    objElement.Annotation.Label.Font = new Font("Arial", 10);
                    objElement.Annotation.HeaderLabel = new dotnetCHARTING.WinForms.Label(strALTAZOSource, new Font("Arial", 10, FontStyle.Bold), Color.MidnightBlue);
                    objElement.Annotation.HeaderBackground.Color = Color.White;
                    objElement.Annotation.DefaultCorner = BoxCorner.Round;
                    // The label joins the value in the same format as the subtitle, the unit, and
                    // the text that GetCO2Percentage or GetCostPercentage returns for the matching
                    // total and this value. For example, CO₂ heating of 3.456 reads "3.5 tonnes
                    // per year" followed by that helper's text.
                    if (intType == EnergyDataType.CO2emissionsSource)
                    {
                        objElement.Annotation.Label.Text = dblValue.ToString("N1") + " tonnes per year" + objGeneral.GetCO2Percentage(objResults.Current_CO2emissions, dblValue);
                    }
                    else if (intType == EnergyDataType.EnergyCostSource)
                    {
                        objElement.Annotation.Label.Text = dblValue.ToString("C0") + " per year" + objGeneral.GetCostPercentage(objResults.Current_EnergyCost, dblValue);
                    }
                    else if (intType == EnergyDataType.PrimaryEnergySource)
                    {
                        // The primary-energy labels, here and for the D and M2 types, get their
                        // percentage text from GetCostPercentage.
                        objElement.Annotation.Label.Text = dblValue.ToString("N0") + " kWh per year" + objGeneral.GetCostPercentage(objResults.Current_PrimaryEnergy, dblValue);
                    }
                    else if (intType == EnergyDataType.CO2emissionsSourceD)
                    {
                        objElement.Annotation.Label.Text = dblValue.ToString("N2") + " tonnes per year" + objGeneral.GetCO2Percentage(objResults.Current_CO2emissionsD, dblValue);
                    }
                    else if (intType == EnergyDataType.EnergyCostSourceD)
                    {
                        objElement.Annotation.Label.Text = dblValue.ToString("C2") + " per year" + objGeneral.GetCostPercentage(objResults.Current_EnergyCostD, dblValue);
                    }
                    else if (intType == EnergyDataType.PrimaryEnergySourceD)
                    {
                        objElement.Annotation.Label.Text = dblValue.ToString("N2") + " kWh per year" + objGeneral.GetCostPercentage(objResults.Current_PrimaryEnergyD, dblValue);
                    }
                    else if (intType == EnergyDataType.CO2emissionsSourceM2)
                    {
                        objElement.Annotation.Label.Text = dblValue.ToString("N2") + " kg per year" + objGeneral.GetCO2Percentage(objResults.Current_CO2emissionsM2, dblValue);
                    }
                    else if (intType == EnergyDataType.EnergyCostSourceM2)
                    {
                        objElement.Annotation.Label.Text = dblValue.ToString("C2") + " per year" + objGeneral.GetCostPercentage(objResults.Current_EnergyCostM2, dblValue);
                    }
                    else if (intType == EnergyDataType.PrimaryEnergySourceM2)
                    {
                        objElement.Annotation.Label.Text = dblValue.ToString("N2") + " kWh per year" + objGeneral.GetCostPercentage(objResults.Current_PrimaryEnergyM2, dblValue);
                    }
                    objSeries.Elements.Add(objElement);
                }
            }
            // The chart's old series are cleared before the new collection is added, so repeated
            // calls replace the pie instead of stacking slices. RefreshChart then redraws it.
            objSeriesCollecton.Add(objSeries);
            objChart.SeriesCollection.Clear();
            objChart.SeriesCollection.Add(objSeriesCollecton);
            objChart.RefreshChart();
        }

        private void Form_Load(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// The help-button click and the F1 help request both open the same help topic.
        /// </summary>
        public void Form_HelpButtonClicked(object sender, CancelEventArgs e)
        {
            Utilities.ShowHelp("UserControlRdSAP2005");
        }

        private void Form_HelpRequested(object sender, HelpEventArgs e)
        {
            Utilities.ShowHelp("UserControlRdSAP2005");
        }

        /// <summary>
        /// Resets the label and all five summary charts to their unselected colours, then
        /// highlights the one that matches intEnergyDataType. It also removes any hover tint, which
        /// is why the MouseLeave handlers call it. Every summary chart is redrawn at the end so the
        /// old highlight disappears too.
        /// </summary>
        private void ChangeChartSelection(bool fChartClicked = false)
        {
            Chart objChart;

            // The label is set back to the system Control colour, and the charts to
            // objBackgroundColor.
            lblNoOfProperties.BackColor = Color.FromKnownColor(KnownColor.Control);
            chartCO2Emissions.Background.Color = objBackgroundColor;
            chartEnergyCost.Background.Color = objBackgroundColor;
            chartPrimaryEnergy.Background.Color = objBackgroundColor;
            chartSAPValue.Background.Color = objBackgroundColor;
            chartEIValue.Background.Color = objBackgroundColor;
            // NoOfDwellings highlights only the label, and no chart is picked or hit-tested.
            if (intEnergyDataType == EnergyDataType.NoOfDwellings)
            {
                lblNoOfProperties.BackColor = objSelectedColor;
            }
            else
            {
                if (intEnergyDataType == EnergyDataType.CO2reduction)
                {
                    objChart = chartCO2Emissions;
                }
                else if (intEnergyDataType == EnergyDataType.CostSaving)
                {
                    objChart = chartEnergyCost;
                }
                else if (intEnergyDataType == EnergyDataType.PEreduction)
                {
                    objChart = chartPrimaryEnergy;
                }
                else if (intEnergyDataType == EnergyDataType.SAPchange)
                {
                    objChart = chartSAPValue;
                }
                else
                {
                    objChart = chartEIValue;
                }
                objChart.Background.Color = objSelectedColor;
                if (fChartClicked)
                {
                    HitTestInfo objHitTestInfo = objChart.HitTest();
                    if (objHitTestInfo.Object is Element)
                    {
                        Element elem = (Element)objHitTestInfo.Object;
                    }
                }
            }
            // All five charts are redrawn, not just the selected one, because the reset above may
            // have changed any of them.
            chartCO2Emissions.RefreshChart();
            chartEnergyCost.RefreshChart();
            chartPrimaryEnergy.RefreshChart();
            chartSAPValue.RefreshChart();
            chartEIValue.RefreshChart();
        }

        /// <summary>
        /// Selects the dwelling count and redraws only chartSaved, then cuts the tab pages down to
        /// a single page.
        /// </summary>
        private void lblNoOfProperties_Click(object sender, EventArgs e)
        {
            SAP2005General.ShowHourglass(true);
            intEnergyDataType = EnergyDataType.NoOfDwellings;
            ChangeChartSelection();
            RefreshBarChart(ref chartSaved, EnergyDataType.NoOfDwellings);

            // ALTAZO has tabs, hide them
            if (tcMain.TabPages.Count == 9)
            {
                this.tcMain.TabPages.Remove(this.tpPotentialSavedDwelling);
                this.tcMain.TabPages.Remove(this.tpPotentialSavedM2);
                this.tcMain.TabPages.Remove(this.tpPotentialTotalDwelling);
                this.tcMain.TabPages.Remove(this.tpPotentialTotalM2);
                this.tcMain.TabPages.Remove(this.tpSource);
                this.tcMain.TabPages.Remove(this.tpSourceDwelling);
                this.tcMain.TabPages.Remove(this.tpSourceM2);
            }
            if (tcMain.TabPages.Count == 2)
            {
                this.tcMain.TabPages.Remove(this.tpPotentialTotal);
            }
            SAP2005General.ShowHourglass(false);
        }

        /// <summary>
        /// Shows the full CO₂ view: nine tab pages and nine detail charts, covering savings, totals
        /// and end-use source, each as a whole, per dwelling and per m².
        /// </summary>
        private void chartCO2Emissions_Click(object sender, EventArgs e)
        {
            SAP2005General.ShowHourglass(true);
            // Removing tpPotentialTotal from the two-page state lets the next check see a single
            // page and add all eight pages in one fixed order, with tpPotentialTotal third. If
            // nine pages are already shown, neither check matches and the tabs are left as they
            // are.
            if (tcMain.TabPages.Count == 2)
            {
                this.tcMain.TabPages.Remove(this.tpPotentialTotal);
            }
            if (tcMain.TabPages.Count == 1)
            {
                this.tcMain.TabPages.Add(this.tpPotentialSavedDwelling);
                this.tcMain.TabPages.Add(this.tpPotentialSavedM2);
                this.tcMain.TabPages.Add(this.tpPotentialTotal);
                this.tcMain.TabPages.Add(this.tpPotentialTotalDwelling);
                this.tcMain.TabPages.Add(this.tpPotentialTotalM2);
                this.tcMain.TabPages.Add(this.tpSource);
                this.tcMain.TabPages.Add(this.tpSourceDwelling);
                this.tcMain.TabPages.Add(this.tpSourceM2);
            }
            // This is set before ChangeChartSelection because that method reads it to decide which
            // chart to highlight.
            intEnergyDataType = EnergyDataType.CO2reduction;
            ChangeChartSelection(true);
            RefreshBarChart(ref chartSaved, EnergyDataType.CO2reduction);
            RefreshBarChart(ref chartSavedDwelling, EnergyDataType.CO2reductionD);
            RefreshBarChart(ref chartSavedM2, EnergyDataType.CO2reductionM2);
            RefreshBarChart(ref chartTotal, EnergyDataType.CO2emissions);
            RefreshBarChart(ref chartTotalDwelling, EnergyDataType.CO2emissionsD);
            RefreshBarChart(ref chartTotalM2, EnergyDataType.CO2emissionsM2);
            // The three pie charts are built here. Of the click handlers in this file, only this
            // one and the cost and primary-energy handlers fill chartSource, chartSourceDwelling
            // and chartSourceM2.
            RefreshPieChart(ref chartSource, EnergyDataType.CO2emissionsSource);
            RefreshPieChart(ref chartSourceDwelling, EnergyDataType.CO2emissionsSourceD);
            RefreshPieChart(ref chartSourceM2, EnergyDataType.CO2emissionsSourceM2);
            SAP2005General.ShowHourglass(false);
        }

        /// <summary>
        /// Follows the same tab and refresh sequence as the CO₂ click, with the cost types. The pie
        /// labels therefore use the C0 and C2 currency formats.
        /// </summary>
        private void chartEnergyCost_Click(object sender, EventArgs e)
        {
            SAP2005General.ShowHourglass(true);
            if (tcMain.TabPages.Count == 2)
            {
                this.tcMain.TabPages.Remove(this.tpPotentialTotal);
            }
            if (tcMain.TabPages.Count == 1)
            {
                this.tcMain.TabPages.Add(this.tpPotentialSavedDwelling);
                this.tcMain.TabPages.Add(this.tpPotentialSavedM2);
                this.tcMain.TabPages.Add(this.tpPotentialTotal);
                this.tcMain.TabPages.Add(this.tpPotentialTotalDwelling);
                this.tcMain.TabPages.Add(this.tpPotentialTotalM2);
                this.tcMain.TabPages.Add(this.tpSource);
                this.tcMain.TabPages.Add(this.tpSourceDwelling);
                this.tcMain.TabPages.Add(this.tpSourceM2);
            }
            intEnergyDataType = EnergyDataType.CostSaving;
            ChangeChartSelection(true);
            RefreshBarChart(ref chartSaved, EnergyDataType.CostSaving);
            RefreshBarChart(ref chartSavedDwelling, EnergyDataType.CostSavingD);
            RefreshBarChart(ref chartSavedM2, EnergyDataType.CostSavingM2);
            RefreshBarChart(ref chartTotal, EnergyDataType.EnergyCost);
            RefreshBarChart(ref chartTotalDwelling, EnergyDataType.EnergyCostD);
            RefreshBarChart(ref chartTotalM2, EnergyDataType.EnergyCostM2);
            RefreshPieChart(ref chartSource, EnergyDataType.EnergyCostSource);
            RefreshPieChart(ref chartSourceDwelling, EnergyDataType.EnergyCostSourceD);
            RefreshPieChart(ref chartSourceM2, EnergyDataType.EnergyCostSourceM2);
            SAP2005General.ShowHourglass(false);
        }

        /// <summary>
        /// Follows the same tab and refresh sequence as the CO₂ click, with the primary-energy
        /// types, which show kWh per year in the pie labels.
        /// </summary>
        private void chartPrimaryEnergy_Click(object sender, EventArgs e)
        {
            SAP2005General.ShowHourglass(true);
            if (tcMain.TabPages.Count == 2)
            {
                this.tcMain.TabPages.Remove(this.tpPotentialTotal);
            }
            if (tcMain.TabPages.Count == 1)
            {
                this.tcMain.TabPages.Add(this.tpPotentialSavedDwelling);
                this.tcMain.TabPages.Add(this.tpPotentialSavedM2);
                this.tcMain.TabPages.Add(this.tpPotentialTotal);
                this.tcMain.TabPages.Add(this.tpPotentialTotalDwelling);
                this.tcMain.TabPages.Add(this.tpPotentialTotalM2);
                this.tcMain.TabPages.Add(this.tpSource);
                this.tcMain.TabPages.Add(this.tpSourceDwelling);
                this.tcMain.TabPages.Add(this.tpSourceM2);
            }
            intEnergyDataType = EnergyDataType.PEreduction;
            ChangeChartSelection(true);
            RefreshBarChart(ref chartSaved, EnergyDataType.PEreduction);
            RefreshBarChart(ref chartSavedDwelling, EnergyDataType.PEreductionD);
            RefreshBarChart(ref chartSavedM2, EnergyDataType.PEreductionM2);
            RefreshBarChart(ref chartTotal, EnergyDataType.PrimaryEnergy);
            RefreshBarChart(ref chartTotalDwelling, EnergyDataType.PrimaryEnergyD);
            RefreshBarChart(ref chartTotalM2, EnergyDataType.PrimaryEnergyM2);
            RefreshPieChart(ref chartSource, EnergyDataType.PrimaryEnergySource);
            RefreshPieChart(ref chartSourceDwelling, EnergyDataType.PrimaryEnergySourceD);
            RefreshPieChart(ref chartSourceM2, EnergyDataType.PrimaryEnergySourceM2);
            SAP2005General.ShowHourglass(false);
        }

        /// <summary>
        /// The SAP view fills only chartSaved and chartTotal, so it needs two tab pages; the charts
        /// are refreshed before the tabs are adjusted.
        /// </summary>
        private void chartSAPValue_Click(object sender, EventArgs e)
        {
            SAP2005General.ShowHourglass(true);
            intEnergyDataType = EnergyDataType.SAPchange;
            ChangeChartSelection(true);
            RefreshBarChart(ref chartSaved, EnergyDataType.SAPchange);
            RefreshBarChart(ref chartTotal, EnergyDataType.SAPvalue);

            // From one page, adding tpPotentialTotal gives two, so the nine-page check below is
            // then skipped. From nine pages, the removal below leaves two. From two pages, nothing
            // changes.
            if (tcMain.TabPages.Count == 1)
            {
                this.tcMain.TabPages.Add(this.tpPotentialTotal);
            }

            // ALTAZO has tabs, hide them
            if (tcMain.TabPages.Count == 9)
            {
                this.tcMain.TabPages.Remove(this.tpPotentialSavedDwelling);
                this.tcMain.TabPages.Remove(this.tpPotentialSavedM2);
                this.tcMain.TabPages.Remove(this.tpPotentialTotalDwelling);
                this.tcMain.TabPages.Remove(this.tpPotentialTotalM2);
                this.tcMain.TabPages.Remove(this.tpSource);
                this.tcMain.TabPages.Remove(this.tpSourceDwelling);
                this.tcMain.TabPages.Remove(this.tpSourceM2);
            }
            SAP2005General.ShowHourglass(false);
        }

        /// <summary>
        /// Same as the SAP click but with the EI change and EI value types, and with the same tab
        /// rules that always end at two pages.
        /// </summary>
        private void chartEIValue_Click(object sender, EventArgs e)
        {
            SAP2005General.ShowHourglass(true);
            intEnergyDataType = EnergyDataType.EIchange;
            ChangeChartSelection(true);
            RefreshBarChart(ref chartSaved, EnergyDataType.EIchange);
            RefreshBarChart(ref chartTotal, EnergyDataType.EIvalue);
            
            if (tcMain.TabPages.Count == 1)
            {
                this.tcMain.TabPages.Add(this.tpPotentialTotal);
            }

            // ALTAZO has tabs, hide them
            if (tcMain.TabPages.Count == 9)
            {
                this.tcMain.TabPages.Remove(this.tpPotentialSavedDwelling);
                this.tcMain.TabPages.Remove(this.tpPotentialSavedM2);
                this.tcMain.TabPages.Remove(this.tpPotentialTotalDwelling);
                this.tcMain.TabPages.Remove(this.tpPotentialTotalM2);
                this.tcMain.TabPages.Remove(this.tpSource);
                this.tcMain.TabPages.Remove(this.tpSourceDwelling);
                this.tcMain.TabPages.Remove(this.tpSourceM2);
            }
            SAP2005General.ShowHourglass(false);
        }
        
        /// <summary>
        /// Tints a summary chart with the hover colour unless it is the selected chart, so the
        /// selection highlight is never overwritten. The chart is redrawn every time it is tinted.
        /// </summary>
        private void ChangeChartHoverSelection(Chart objChart)
        {
            if (objChart.Background.Color != objSelectedColor)
            {
                objChart.Background.Color = objHoverColor;
                objChart.RefreshChart();
            }
        }

        /// <summary>
        /// A Label repaints itself when BackColor changes, so no explicit refresh is needed here,
        /// unlike the charts.
        /// </summary>
        private void lblNoOfProperties_MouseEnter(object sender, EventArgs e)
        {
            if (lblNoOfProperties.BackColor != objSelectedColor)
            {
                lblNoOfProperties.BackColor = objHoverColor;
            }
        }

        /// <summary>
        /// ChangeChartSelection is called without the click flag, so leaving the label only
        /// restores colours.
        /// </summary>
        private void lblNoOfProperties_MouseLeave(object sender, EventArgs e)
        {
            ChangeChartSelection();
        }

        private void chartCO2Emissions_MouseEnter(object sender, EventArgs e)
        {
            ChangeChartHoverSelection(chartCO2Emissions);
        }

        /// <summary>
        /// Leaving any summary chart resets all five colours and redraws them through
        /// ChangeChartSelection, which removes this chart's hover tint.
        /// </summary>
        private void chartCO2Emissions_MouseLeave(object sender, EventArgs e)
        {
            ChangeChartSelection();
        }

        private void chartEnergyCost_MouseEnter(object sender, EventArgs e)
        {
            ChangeChartHoverSelection(chartEnergyCost);
        }

        private void chartEnergyCost_MouseLeave(object sender, EventArgs e)
        {
            ChangeChartSelection();
        }

        private void chartPrimaryEnergy_MouseEnter(object sender, EventArgs e)
        {
            ChangeChartHoverSelection(chartPrimaryEnergy);
        }

        private void chartPrimaryEnergy_MouseLeave(object sender, EventArgs e)
        {
            ChangeChartSelection();
        }

        private void chartSAPValue_MouseEnter(object sender, EventArgs e)
        {
            ChangeChartHoverSelection(chartSAPValue);
        }

        private void chartSAPValue_MouseLeave(object sender, EventArgs e)
        {
            ChangeChartSelection();
        }

        private void chartEIValue_MouseEnter(object sender, EventArgs e)
        {
            ChangeChartHoverSelection(chartEIValue);
        }

        private void chartEIValue_MouseLeave(object sender, EventArgs e)
        {
            ChangeChartSelection();
        }

        /// <summary>
        /// Sets Use3D on all fourteen charts: five summary charts and nine detail charts. It
        /// redraws only the charts that the current selection has filled. Charts that are not
        /// redrawn pick up the flag at their next refresh, and RefreshPieChart also reads the
        /// checkbox itself.
        /// </summary>
        private void Chart3D_CheckedChanged(object sender, EventArgs e)
        {
            SAP2005General.ShowHourglass(true);
            chartCO2Emissions.Use3D = Chart3D.Checked;
            chartEnergyCost.Use3D = Chart3D.Checked;
            chartPrimaryEnergy.Use3D = Chart3D.Checked;
            chartSAPValue.Use3D = Chart3D.Checked;
            chartEIValue.Use3D = Chart3D.Checked;

            chartSaved.Use3D = Chart3D.Checked;
            chartSavedDwelling.Use3D = Chart3D.Checked;
            chartSavedM2.Use3D = Chart3D.Checked;
            chartTotal.Use3D = Chart3D.Checked;
            chartTotalDwelling.Use3D = Chart3D.Checked;
            chartTotalM2.Use3D = Chart3D.Checked;
            chartSource.Use3D = Chart3D.Checked;
            chartSourceDwelling.Use3D = Chart3D.Checked;
            chartSourceM2.Use3D = Chart3D.Checked;

            chartCO2Emissions.RefreshChart();
            chartEnergyCost.RefreshChart();
            chartPrimaryEnergy.RefreshChart();
            chartSAPValue.RefreshChart();
            chartEIValue.RefreshChart();

            chartSaved.RefreshChart();
            // Of the detail charts, the dwelling-count selection fills only chartSaved, so
            // chartTotal is skipped in that state.
            if (intEnergyDataType != EnergyDataType.NoOfDwellings)
            {
                chartTotal.RefreshChart();
            }
            // The per-dwelling, per-m² and source charts are filled only by the CO₂, cost and
            // primary-energy clicks, so only those three types redraw them.
            if (intEnergyDataType == EnergyDataType.CO2reduction || intEnergyDataType == EnergyDataType.CostSaving || intEnergyDataType == EnergyDataType.PEreduction)
            {
                chartSavedDwelling.RefreshChart();
                chartSavedM2.RefreshChart();
                
                chartTotalDwelling.RefreshChart();
                chartTotalM2.RefreshChart();

                chartSource.RefreshChart();
                chartSourceDwelling.RefreshChart();
                chartSourceM2.RefreshChart();
            }
            SAP2005General.ShowHourglass(false);
        }
    }
}
