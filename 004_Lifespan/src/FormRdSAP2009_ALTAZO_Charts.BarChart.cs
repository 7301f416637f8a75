/*
 * Rebuilds a horizontal bar chart with one bar per improvement measure, for the metric selected by
 * the EnergyDataType argument. RefreshBarChart first relabels the tab pages and the colour legend
 * from the form's current state. It then sets chart styling, a header and a title built from the
 * aggregate totals in objResults, and axis labels. Next it moves the shared objDef and objResults
 * cursors together through indices 21 down to 0, turning each measure with a positive CO2
 * reduction into a single-element series coloured by cost band, payback or impact. Finally it
 * swaps the new series set into the chart and redraws it.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using RdSAP2009;
using dotnetCHARTING.WinForms;

namespace Lifespan
{
    public partial class FormRdSAP2009_ALTAZO_Charts : Form
    {
        /// <summary>
        /// The chart is a reference type and the method only changes its properties without
        /// assigning a new chart to objChart, so the caller keeps the same chart object. intType
        /// picks the title, axis label, bar value, annotation text and impact test. The tab
        /// captions are driven by the form field intEnergyDataType instead.
        /// </summary>
        private void RefreshBarChart(ref Chart objChart, EnergyDataType intType)
        {
            // Helper whose GetCO2Percentage, GetCostPercentage and Percentage calls build the
            // percentage suffixes for titles and annotations and the impact ratio used for bar
            // colouring. A new helper is created on every refresh.
            SAP2009General objGeneral1 = new SAP2009General();
            // Collects one Series per plotted measure during the loop. It is only attached to the
            // chart at the end, after the chart's old series are cleared.
            SeriesCollection objSCollection = new SeriesCollection();
            // objSeries and objElement are replaced with fresh objects for each measure that
            // passes the filter, so no element is shared between bars.
            Series objSeries;
            Element objElement;
            // Measure index for the loop. Both cursors are set to it before any measure data is
            // read.
            int m;
            // Header and title stay empty if intType matches none of the cases in the title switch
            // further down, so the chart would then show a blank title box.
            string strHeader = "";
            string strTitle = "";
            // Only assigned inside the impact colouring branch. The default case in that switch
            // guarantees it always holds a value before it is compared.
            double dblCheck;

            // Label Potential Saved, Total and Sources Tabs for selected rdSAP Type
            switch (intEnergyDataType)
            {
                // For NoOfDwellings only the first tab is renamed. The other eight tabs keep
                // whatever captions an earlier refresh gave them.
                case EnergyDataType.NoOfDwellings:
                    tpPotentialSaved.Text = "1. Total Dwellings Affected";
                    break;
                // The CO2, cost and energy groups each rename all nine tabs in the same order:
                // total saving, per dwelling, per m², total, per dwelling, per m², then three
                // breakdown tabs.
                case EnergyDataType.CO2reduction:
                    tpPotentialSaved.Text = "1. Total CO₂ Reduction";
                    tpPotentialSavedDwelling.Text = "2. CO₂ Reduction (dwelling)";
                    tpPotentialSavedM2.Text = "3. CO₂ Reduction (m²)";
                    tpPotentialTotal.Text = "4. Total CO₂ Emissions";
                    tpPotentialTotalDwelling.Text = "5. CO₂ Emissions (dwelling)";
                    tpPotentialTotalM2.Text = "6. CO₂ Emissions (m²)";
                    tpSource.Text = "7. Total CO₂ Breakdown";
                    tpSourceDwelling.Text = "8. CO₂ Breakdown (dwelling)";
                    tpSourceM2.Text = "9. CO₂ Breakdown (m²)";
                    break;
                case EnergyDataType.CostSaving:
                    tpPotentialSaved.Text = "1. Total Cost Saving";
                    tpPotentialSavedDwelling.Text = "2. Cost Saving (dwelling)";
                    tpPotentialSavedM2.Text = "3. Cost Saving (m²)";
                    tpPotentialTotal.Text = "4. Total Energy Cost";
                    tpPotentialTotalDwelling.Text = "5. Energy Cost (dwelling)";
                    tpPotentialTotalM2.Text = "6. Energy Cost (m²)";
                    tpSource.Text = "7. Total Energy Cost Breakdown";
                    tpSourceDwelling.Text = "8. Energy Cost Breakdown (dwelling)";
                    tpSourceM2.Text = "9. Energy Cost Breakdown (m²)";
                    break;
                case EnergyDataType.PEreduction:
                    tpPotentialSaved.Text = "1. Total Energy Saving";
                    tpPotentialSavedDwelling.Text = "2. Energy Saving (dwelling)";
                    tpPotentialSavedM2.Text = "3. Energy Saving (m²)";
                    tpPotentialTotal.Text = "4. Total Energy Use";
                    tpPotentialTotalDwelling.Text = "5. Energy Use (dwelling)";
                    tpPotentialTotalM2.Text = "6. Energy Use (m²)";
                    tpSource.Text = "7. Total Energy Use Breakdown";
                    tpSourceDwelling.Text = "8. Energy Use Breakdown (dwelling)";
                    tpSourceM2.Text = "9. Energy Use Breakdown (m²)";
                    break;
                // SAP and EI have no per-dwelling, per-m² or breakdown variants here, so only tabs
                // 1 and 4 are given new captions, numbered 1 and 2.
                case EnergyDataType.SAPchange:
                    tpPotentialSaved.Text = "1. Potential SAP Increase";
                    tpPotentialTotal.Text = "2. Potential SAP Value";
                    break;
                case EnergyDataType.EIchange:
                    tpPotentialSaved.Text = "1. Potential EI Increase";
                    tpPotentialTotal.Text = "2. Potential EI Value";
                    break;
            }

            // Configure Legend
            lblLegendLow.BackColor = objGreen;
            // The swatch colours are fixed: the low label is green, the medium label orange and
            // the high label red. These are the same three colour fields the bar colouring below
            // assigns, so each legend row matches the bars it describes.
            lblLegendMedium.BackColor = objOrange;
            lblLegendHigh.BackColor = objRed;
            // Which of the three labelling schemes applies depends on the text currently shown in
            // ChartColorsBy. If it equals none of the three mode strings, the legend labels keep
            // their previous text, and the bars below are given no explicit colour either.
            if (ChartColorsBy.Text == strCostMeasure)
            {
                // Cost-measure bands come from the measure's position in the list, not from any
                // computed value. See the index ranges in the bar colouring below.
                lblLegendTitle.Text = ChartColorsBy.Text + " :";
                lblLow.Text = "Low Cost Measures";
                lblMedium.Text = "Higher Cost Measures";
                lblHigh.Text = "Further Cost Measures";
            }
            else if (ChartColorsBy.Text == strPayback)
            {
                lblLegendTitle.Text = ChartColorsBy.Text + " :";
                // The wording matches the payback thresholds below: under 3 years is green, 3 to 7
                // inclusive is orange, and above 7 is red.
                lblLow.Text = "Short (less than 3 years)";
                lblMedium.Text = "Medium (between 3 and 7 years)";
                lblHigh.Text = "Long (greater than 7 years)";
            }
            else if (ChartColorsBy.Text == strImpact)
            {
                // Only the legend title changes with the metric family. The EI types share the CO2
                // title because the impact test below also measures them by CO2 share.
                switch (intType)
                {
                    // NoOfDwellings gets the CO2 title here. In the bar colouring switch further
                    // down it has no case of its own and falls to the default cost-based ratio.
                    case EnergyDataType.NoOfDwellings:
                        lblLegendTitle.Text = "CO₂ Reduction Impact :";
                        break;
                    case EnergyDataType.CO2reduction:
                    case EnergyDataType.EIchange:
                    case EnergyDataType.CO2emissions:
                    case EnergyDataType.EIvalue:
                    case EnergyDataType.CO2reductionM2:
                    case EnergyDataType.CO2emissionsM2:
                    case EnergyDataType.CO2reductionD:
                    case EnergyDataType.CO2emissionsD:
                        lblLegendTitle.Text = "CO₂ Reduction Impact :";
                        break;
                    case EnergyDataType.CostSaving:
                    case EnergyDataType.SAPchange:
                    case EnergyDataType.EnergyCost:
                    case EnergyDataType.SAPvalue:
                    case EnergyDataType.CostSavingM2:
                    case EnergyDataType.EnergyCostM2:
                    case EnergyDataType.CostSavingD:
                    case EnergyDataType.EnergyCostD:
                        lblLegendTitle.Text = "Cost Saving Impact :";
                        break;
                    case EnergyDataType.PEreduction:
                    case EnergyDataType.PrimaryEnergy:
                    case EnergyDataType.PEreductionM2:
                    case EnergyDataType.PrimaryEnergyM2:
                    case EnergyDataType.PEreductionD:
                    case EnergyDataType.PrimaryEnergyD:
                        lblLegendTitle.Text = "Energy Saving Impact :";
                        break;
                }
                // The labels are deliberately inverted compared with the other modes: the green
                // low swatch means high impact (above 4%) and the red high swatch means low impact
                // (under 0.5%), which matches the threshold test on dblCheck below.
                lblLow.Text = "High (greater than 4%)";
                lblMedium.Text = "Medium (between 0.5 and 4%)";
                lblHigh.Text = "Low (less than 0.5%)";
            }

            // Configure Chart Parameters
            objChart.TempDirectory = "temp";
            // Twelve base colours for the chart. Bars that receive an explicit colour in the
            // colouring step below use that colour instead. The temp directory set just above is a
            // relative path, so it resolves against the process's current working directory.
            objChart.Palette = new Color[] {	Color.Blue,
					    Color.Red,
					    Color.Green,
					    Color.Orange,
					    Color.Cyan,
					    Color.Magenta,
					    Color.Lime,		
					    Color.Yellow,
					    Color.Indigo,
					    Color.DarkRed,
					    Color.DarkGreen,
					    Color.DarkOrange
					    };

            // Configure Chart Analysis Parameters
            switch (intType)
            {
                // Each case builds a large header plus a title line from the whole-stock totals on
                // objResults, not from the per-measure values read in the loop. Format specifiers:
                // N0/N1/N2 give grouped numbers with 0, 1 or 2 decimals, and C0/C2 give currency
                // in the current culture. For example, 12345.67 with N0 becomes "12,346" and with
                // N1 becomes "12,345.7" under an English culture.
                case EnergyDataType.NoOfDwellings:
                    strHeader = "Analysis of Total Dwellings Affected";
                    strTitle = "Total Number of Dwellings Included in this Analysis = " + objResults.TotalCount.ToString("N0");
                    break;
                // The saving cases append a helper-built percentage of the current total. The
                // argument order is (current total, saving), e.g. (Current_CO2emissions,
                // Enhanced_CO2reduction).
                case EnergyDataType.CO2reduction:
                    strHeader = "Analysis of Potential Total CO₂ Reduction";
                    strTitle = "Potential Total CO₂ Reduction = " + objResults.Enhanced_CO2reduction.ToString("N1") + " tonnes per year " + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissions, objResults.Enhanced_CO2reduction);
                    break;
                case EnergyDataType.CostSaving:
                    strHeader = "Analysis of Potential Total Cost Saving";
                    strTitle = "Potential Total Cost Saving = " + objResults.Enhanced_CostSaving.ToString("C0") + " per year " + objGeneral1.GetCostPercentage(objResults.Current_EnergyCost, objResults.Enhanced_CostSaving);
                    break;
                // Energy figures use GetCostPercentage rather than GetCO2Percentage, with the same
                // (current, saving) argument order.
                case EnergyDataType.PEreduction:
                    strHeader = "Analysis of Potential Total Energy Saving";
                    strTitle = "Potential Total Energy Saving = " + objResults.Enhanced_PEreduction.ToString("N0") + " kWh per year " + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergy, objResults.Enhanced_PEreduction);
                    break;
                case EnergyDataType.SAPchange:
                    strHeader = "Analysis of Potential SAP Increase";
                    strTitle = "Potential SAP Increase = " + objResults.Enhanced_SAPchange.ToString("N2");
                    break;
                case EnergyDataType.EIchange:
                    strHeader = "Analysis of Potential EI Increase";
                    strTitle = "Potential EI Increase = " + objResults.Enhanced_EIchange.ToString("N2");
                    break;
                // For the totals and value types, the title shows only the current figure, with no
                // percentage. The header still says "Potential" because the bars show post-measure
                // values.
                case EnergyDataType.CO2emissions:
                    strHeader = "Analysis of Potential Total CO₂ Emissions";
                    strTitle = "Current Total CO₂ Emissions = " + objResults.Current_CO2emissions.ToString("N1") + " tonnes per year";
                    break;
                case EnergyDataType.EnergyCost:
                    strHeader = "Analysis of Potential Total Energy Cost";
                    strTitle = "Current Total Energy Cost = " + objResults.Current_EnergyCost.ToString("C0") + " per year";
                    break;
                case EnergyDataType.PrimaryEnergy:
                    strHeader = "Analysis of Potential Total Energy Use";
                    strTitle = "Current Total Energy Use = " + objResults.Current_PrimaryEnergy.ToString("N0") + " kWh per year";
                    break;
                case EnergyDataType.SAPvalue:
                    strHeader = "Analysis of Potential SAP Value";
                    strTitle = "Current SAP Value = " + objResults.Current_SAPvalue.ToString("N2");
                    break;
                case EnergyDataType.EIvalue:
                    strHeader = "Analysis of Potential EI Value";
                    strTitle = "Current EI Value = " + objResults.Current_EIvalue.ToString("N2");
                    break;
                // Per-dwelling totals are shown to two decimals in tonnes. The per-m² cases below
                // switch to kg, matching their axis labels.
                case EnergyDataType.CO2reductionD:
                    strHeader = "Analysis of Potential CO₂ Reduction (per dwelling)";
                    strTitle = "Potential CO₂ Reduction (per dwelling) = " + objResults.Enhanced_CO2reductionD.ToString("N2") + " tonnes per year " + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissionsD, objResults.Enhanced_CO2reductionD);
                    break;
                case EnergyDataType.CostSavingD:
                    strHeader = "Analysis of Potential Cost Saving (per dwelling)";
                    strTitle = "Potential Cost Saving (per dwelling) = " + objResults.Enhanced_CostSavingD.ToString("C2") + " per year " + objGeneral1.GetCostPercentage(objResults.Current_EnergyCostD, objResults.Enhanced_CostSavingD);
                    break;
                case EnergyDataType.PEreductionD:
                    strHeader = "Analysis of Potential Energy Saving (per dwelling)";
                    strTitle = "Potential Energy Saving (per dwelling) = " + objResults.Enhanced_PEreductionD.ToString("N2") + " kWh per year " + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergyD, objResults.Enhanced_PEreductionD);
                    break;
                case EnergyDataType.CO2emissionsD:
                    strHeader = "Analysis of Potential CO₂ Emissions (per dwelling)";
                    strTitle = "Current CO₂ Emissions (per dwelling) = " + objResults.Current_CO2emissionsD.ToString("N2") + " tonnes per year";
                    break;
                case EnergyDataType.EnergyCostD:
                    strHeader = "Analysis of Potential Energy Cost (per dwelling)";
                    strTitle = "Current Energy Cost (per dwelling) = " + objResults.Current_EnergyCostD.ToString("C2") + " per year";
                    break;
                case EnergyDataType.PrimaryEnergyD:
                    strHeader = "Analysis of Potential Energy Use (per dwelling)";
                    strTitle = "Current Energy Use (per dwelling) = " + objResults.Current_PrimaryEnergyD.ToString("N2") + " kWh per year";
                    break;
                case EnergyDataType.CO2reductionM2:
                    strHeader = "Analysis of Potential CO₂ Reduction (per m²)";
                    strTitle = "Potential CO₂ Reduction (per m²) = " + objResults.Enhanced_CO2reductionM2.ToString("N2") + " kg per year " + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissionsM2, objResults.Enhanced_CO2reductionM2);
                    break;
                case EnergyDataType.CostSavingM2:
                    strHeader = "Analysis of Potential Cost Saving (per m²)";
                    strTitle = "Potential Cost Saving (per m²) = " + objResults.Enhanced_CostSavingM2.ToString("C2") + " per year " + objGeneral1.GetCostPercentage(objResults.Current_EnergyCostM2, objResults.Enhanced_CostSavingM2);
                    break;
                case EnergyDataType.PEreductionM2:
                    strHeader = "Analysis of Potential Energy Saving (per m²)";
                    strTitle = "Potential Energy Saving (per m²) = " + objResults.Enhanced_PEreductionM2.ToString("N2") + " kWh per year " + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergyM2, objResults.Enhanced_PEreductionM2);
                    break;
                case EnergyDataType.CO2emissionsM2:
                    strHeader = "Analysis of Potential CO₂ Emissions (per m²)";
                    strTitle = "Current CO₂ Emissions (per m²) = " + objResults.Current_CO2emissionsM2.ToString("N2") + " kg per year";
                    break;
                case EnergyDataType.EnergyCostM2:
                    strHeader = "Analysis of Potential Energy Cost (per m²)";
                    strTitle = "Current Energy Cost (per m²) = " + objResults.Current_EnergyCostM2.ToString("C2") + " per year";
                    break;
                case EnergyDataType.PrimaryEnergyM2:
                    strHeader = "Analysis of Potential Energy Use (per m²)";
                    strTitle = "Current Energy Use (per m²) = " + objResults.Current_PrimaryEnergyM2.ToString("N2") + " kWh per year";
                    break;
            }

            // Chart Scales
            objChart.Type = ChartType.ComboHorizontal;
            // ComboHorizontal lays bars out sideways, so the Y axis carries the measure names and
            // the X axis carries the numeric value. That is why the element values assigned to
            // YValue later appear along the X axis.
            objChart.YAxis.Label.Text = "Improvement Measures Applied";
            objChart.YAxis.Label.Font = new Font("Arial", 10, FontStyle.Bold);
            // Per-dwelling and per-m² types reuse the same axis wording as the whole-stock types,
            // except that CO2 per m² is labelled in kg rather than tonnes. Cost labels spell out £
            // literally, while the currency in titles and annotations follows the current culture.
            switch (intType)
            {
                case EnergyDataType.NoOfDwellings:
                    objChart.XAxis.Label.Text = "Number of Dwellings";
                    break;
                case EnergyDataType.CO2reduction:
                    objChart.XAxis.Label.Text = "Potential CO₂ Reduction (tonnes per year)";
                    break;
                case EnergyDataType.CostSaving:
                    objChart.XAxis.Label.Text = "Potential Cost Saving (£ per year)";
                    break;
                case EnergyDataType.PEreduction:
                    objChart.XAxis.Label.Text = "Potential Energy Saving (kWh per year)";
                    break;
                case EnergyDataType.SAPchange:
                    objChart.XAxis.Label.Text = "Potential SAP Increase";
                    break;
                case EnergyDataType.EIchange:
                    objChart.XAxis.Label.Text = "Potential EI Increase";
                    break;
                case EnergyDataType.CO2emissions:
                    objChart.XAxis.Label.Text = "Potential CO₂ Emissions (tonnes per year)";
                    break;
                case EnergyDataType.EnergyCost:
                    objChart.XAxis.Label.Text = "Potential Energy Cost (£ per year)";
                    break;
                case EnergyDataType.PrimaryEnergy:
                    objChart.XAxis.Label.Text = "Potential Energy Use (kWh per year)";
                    break;
                case EnergyDataType.SAPvalue:
                    objChart.XAxis.Label.Text = "Potential SAP Value";
                    break;
                case EnergyDataType.EIvalue:
                    objChart.XAxis.Label.Text = "Potential EI Value";
                    break;
                case EnergyDataType.CO2reductionD:
                    objChart.XAxis.Label.Text = "Potential CO₂ Reduction (tonnes per year)";
                    break;
                case EnergyDataType.CostSavingD:
                    objChart.XAxis.Label.Text = "Potential Cost Saving (£ per year)";
                    break;
                case EnergyDataType.PEreductionD:
                    objChart.XAxis.Label.Text = "Potential Energy Saving (kWh per year)";
                    break;
                case EnergyDataType.CO2emissionsD:
                    objChart.XAxis.Label.Text = "Potential CO₂ Emissions (tonnes per year)";
                    break;
                case EnergyDataType.EnergyCostD:
                    objChart.XAxis.Label.Text = "Potential Energy Cost (£ per year)";
                    break;
                case EnergyDataType.PrimaryEnergyD:
                    objChart.XAxis.Label.Text = "Potential Energy Use (kWh per year)";
                    break;
                case EnergyDataType.CO2reductionM2:
                    objChart.XAxis.Label.Text = "Potential CO₂ Reduction (kg per year)";
                    break;
                case EnergyDataType.CostSavingM2:
                    objChart.XAxis.Label.Text = "Potential Cost Saving (£ per year)";
                    break;
                case EnergyDataType.PEreductionM2:
                    objChart.XAxis.Label.Text = "Potential Energy Saving (kWh per year)";
                    break;
                case EnergyDataType.CO2emissionsM2:
                    objChart.XAxis.Label.Text = "Potential CO₂ Emissions (kg per year)";
                    break;
                case EnergyDataType.EnergyCostM2:
                    objChart.XAxis.Label.Text = "Potential Energy Cost (£ per year)";
                    break;
                case EnergyDataType.PrimaryEnergyM2:
                    objChart.XAxis.Label.Text = "Potential Energy Use (kWh per year)";
                    break;
            }
            objChart.XAxis.Label.Font = new Font("Arial", 10, FontStyle.Bold);
            // Scale.Range is the library's range-based value scale, applied to the numeric X axis.
            objChart.XAxis.Scale = dotnetCHARTING.WinForms.Scale.Range;

            // General Chart Settings
            objChart.Use3D = Chart3D.Checked;
            // Background, gradient, line and grid colours all come from form-level fields, so
            // every chart drawn by this form shares one look.
            objChart.Background.Color = objBackgroundColor;
            ((UserControl)objChart).BorderStyle = System.Windows.Forms.BorderStyle.None;
            // The 3D switch and the hatch palette read their checkboxes at refresh time. Changing
            // a checkbox only takes effect on the next call.
            objChart.ShadingEffectMode = ShadingEffectMode.Two;
            // Hatching is set in two places: here on the chart's palette, and again per element in
            // the loop, where each bar gets a light diagonal pattern.
            if (ChartHatched.Checked)
            {
                objChart.HatchStylePaletteName = HatchStylePalette.Default;
            }
            else
            {
                objChart.HatchStylePaletteName = HatchStylePalette.None;
            }

            // Marker Area
            objChart.ChartArea.ClearColors();
            // The plot area is first stripped of default colours and then given a gradient from
            // objGrad1 to objGrad2 at dblAngle.
            objChart.ChartArea.Background = new Background(objGrad1, objGrad2, dblAngle);
            objChart.ChartArea.Line.Color = objLineColor;

            // Grid Lines
            objChart.XAxis.DefaultTick.GridLine.Color = objGridColor;
            // Both axes get dotted grid lines in the same colour, so bar lengths can be read
            // against the value ticks.
            objChart.YAxis.DefaultTick.GridLine.Color = objGridColor;
            objChart.XAxis.DefaultTick.GridLine.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
            objChart.YAxis.DefaultTick.GridLine.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;

            // Title Configuration
            objChart.TitleBox.Position = TitleBoxPosition.Full;
            // The title box spans the full chart width with rounded top corners. The two-level
            // text puts strHeader in 14pt and strTitle in 10pt below it.
            objChart.TitleBox.CornerTopLeft = BoxCorner.Round;
            objChart.TitleBox.CornerTopRight = BoxCorner.Round;
            objChart.TitleBox.Label.Text = strTitle;
            objChart.TitleBox.Label.Font = new Font("Arial", 10, FontStyle.Bold);
            objChart.TitleBox.Label.Color = Color.MidnightBlue;
            objChart.TitleBox.Background.Color = Color.GhostWhite;
            // A new Label object is created for the header on each refresh, carrying both the text
            // and its font.
            objChart.TitleBox.HeaderLabel = new dotnetCHARTING.WinForms.Label(strHeader, new Font("Arial", 14, FontStyle.Bold));
            objChart.TitleBox.HeaderLabel.Alignment = StringAlignment.Center;
            objChart.TitleBox.HeaderLabel.Color = Color.MidnightBlue;
            objChart.TitleBox.HeaderBackground.Color = Color.White;

            // No Legend Box required
            ((Box)objChart.LegendBox).Visible = false;

            // Bar Chart Data Points
            for (m = 21; m >= 0; m--)
            {
                // objDef and objResults behave as cursors over the same 22 measures, so both must
                // be moved to m before any Letter, Measure or result property is read. Moving only
                // one would pair a measure's name with another measure's figures. The loop runs
                // from 21 down to 0, so series are added in reverse index order.
                objDef.SelectedIndex = m;
                objResults.SelectedIndex = m;

                // A measure is plotted only when its CO2 reduction is positive, whatever metric is
                // selected. A measure that saves cost but has zero CO2 reduction is left off the
                // cost chart too. If no measure passes, the chart ends up with no bars but keeps
                // its title.
                if (objResults.CO2reduction > 0)
                {
                    // Each bar gets its own series named after its index. This lets every bar
                    // carry an independent colour and annotation.
                    objSeries = new Series("Series " + m);
                    // The category label shown on the Y axis is the measure letter and name, e.g.
                    // "A. " followed by the measure text.
                    objElement = new Element(objDef.Letter + ". " + objDef.Measure);
                    if (ChartHatched.Checked)
                    {
                        // A semi-transparent light grey diagonal hatch (alpha 100 of 255) is laid
                        // over the bar colour so the colour stays visible underneath.
                        objElement.HatchStyle = System.Drawing.Drawing2D.HatchStyle.LightUpwardDiagonal;
                        objElement.HatchColor = Color.FromArgb(100, Color.LightGray);
                    }

                    // Data for X Axis Scale
                    switch (intType)
                    {
                        // The bar length is the current measure's value for the chosen metric.
                        // Value types such as CO2emissions give the post-measure figure, not a
                        // saving. If intType has no case here, YValue keeps the element's default.
                        case EnergyDataType.NoOfDwellings:
                            objElement.YValue = objResults.SelectedCount;
                            break;
                        case EnergyDataType.CO2reduction:
                            objElement.YValue = objResults.CO2reduction;
                            break;
                        case EnergyDataType.CostSaving:
                            objElement.YValue = objResults.CostSaving;
                            break;
                        case EnergyDataType.PEreduction:
                            objElement.YValue = objResults.PEreduction;
                            break;
                        case EnergyDataType.SAPchange:
                            objElement.YValue = objResults.SAPchange;
                            break;
                        case EnergyDataType.EIchange:
                            objElement.YValue = objResults.EIchange;
                            break;
                        case EnergyDataType.CO2emissions:
                            objElement.YValue = objResults.CO2emissions;
                            break;
                        case EnergyDataType.EnergyCost:
                            objElement.YValue = objResults.EnergyCost;
                            break;
                        case EnergyDataType.PrimaryEnergy:
                            objElement.YValue = objResults.PrimaryEnergy;
                            break;
                        case EnergyDataType.SAPvalue:
                            objElement.YValue = objResults.SAPvalue;
                            break;
                        case EnergyDataType.EIvalue:
                            objElement.YValue = objResults.EIvalue;
                            break;
                        case EnergyDataType.CO2reductionD:
                            objElement.YValue = objResults.CO2reductionD;
                            break;
                        case EnergyDataType.CostSavingD:
                            objElement.YValue = objResults.CostSavingD;
                            break;
                        case EnergyDataType.PEreductionD:
                            objElement.YValue = objResults.PEreductionD;
                            break;
                        case EnergyDataType.CO2emissionsD:
                            objElement.YValue = objResults.CO2emissionsD;
                            break;
                        case EnergyDataType.EnergyCostD:
                            objElement.YValue = objResults.EnergyCostD;
                            break;
                        case EnergyDataType.PrimaryEnergyD:
                            objElement.YValue = objResults.PrimaryEnergyD;
                            break;
                        case EnergyDataType.CO2reductionM2:
                            objElement.YValue = objResults.CO2reductionM2;
                            break;
                        case EnergyDataType.CostSavingM2:
                            objElement.YValue = objResults.CostSavingM2;
                            break;
                        case EnergyDataType.PEreductionM2:
                            objElement.YValue = objResults.PEreductionM2;
                            break;
                        case EnergyDataType.CO2emissionsM2:
                            objElement.YValue = objResults.CO2emissionsM2;
                            break;
                        case EnergyDataType.EnergyCostM2:
                            objElement.YValue = objResults.EnergyCostM2;
                            break;
                        case EnergyDataType.PrimaryEnergyM2:
                            objElement.YValue = objResults.PrimaryEnergyM2;
                            break;
                    }

                    // Bar Formatting
                    if (ChartColorsBy.Text == strCostMeasure)
                    {
                        // Colour here depends only on list position. Indices 0–7 (eight measures)
                        // are green, 8–12 (five) orange, and 13–21 (nine) red. For example, m = 10
                        // gives orange. The m > 7 test in the next branch always holds once the
                        // first test has failed.
                        if (m <= 7)
                        {
                            objElement.Color = objGreen;
                        }
                        else if (m > 7 && m <= 12)
                        {
                            objElement.Color = objOrange;
                        }
                        else
                        {
                            objElement.Color = objRed;
                        }
                    }
                    else if (ChartColorsBy.Text == strPayback)
                    {
                        // Payback thresholds: 2.9 gives green, 3.0 and 7.0 both give orange
                        // because both bounds are inclusive, and 7.1 gives red.
                        if (objResults.Payback < 3)
                        {
                            objElement.Color = objGreen;
                        }
                        else if (objResults.Payback >= 3 && objResults.Payback <= 7)
                        {
                            objElement.Color = objOrange;
                        }
                        else
                        {
                            objElement.Color = objRed;
                        }
                    }
                    else if (ChartColorsBy.Text == strImpact)
                    {
                        // dblCheck is this measure's whole-stock saving compared with the current
                        // whole-stock total. Per-dwelling and per-m² metrics still use the totals.
                        // EI types are judged by CO2 share. Cost types, SAP types and
                        // NoOfDwellings all fall to the default cost ratio.
                        switch (intType)
                        {
                            case EnergyDataType.CO2reduction:
                            case EnergyDataType.EIchange:
                            case EnergyDataType.CO2emissions:
                            case EnergyDataType.EIvalue:
                            case EnergyDataType.CO2reductionM2:
                            case EnergyDataType.CO2emissionsM2:
                            case EnergyDataType.CO2reductionD:
                            case EnergyDataType.CO2emissionsD:
                                dblCheck = objGeneral1.Percentage(objResults.CO2reduction, objResults.Current_CO2emissions);
                                break;
                            case EnergyDataType.PEreduction:
                            case EnergyDataType.PrimaryEnergy:
                            case EnergyDataType.PEreductionM2:
                            case EnergyDataType.PrimaryEnergyM2:
                            case EnergyDataType.PEreductionD:
                            case EnergyDataType.PrimaryEnergyD:
                                dblCheck = objGeneral1.Percentage(objResults.PEreduction, objResults.Current_PrimaryEnergy);
                                break;
                            default:
                                dblCheck = objGeneral1.Percentage(objResults.CostSaving, objResults.Current_EnergyCost);
                                break;
                        }
                        // The bands are the reverse of payback: a small share is red, so a ratio
                        // of 0.3 is red, 2 is orange and 4.5 is green. A NaN ratio fails both
                        // comparisons and ends up green.
                        if (dblCheck < 0.5)
                        {
                            objElement.Color = objRed;
                        }
                        else if (dblCheck >= 0.5 && dblCheck <= 4)
                        {
                            objElement.Color = objOrange;
                        }
                        else
                        {
                            objElement.Color = objGreen;
                        }
                    }

                    // Annotation for Bar Labels
                    objElement.Annotation = new Annotation();
                    // Each bar gets a fresh annotation with a fixed (non-dynamic) size and a
                    // background from the shared annotation colour field.
                    objElement.Annotation.DynamicSize = false;
                    ((Box)objElement.Annotation).Background.Color = objAnnotationColor;
                    // The text uses the same value and units as the bar. Saving and change types
                    // add the number of affected dwellings and the payback years. Totals and value
                    // types show only the figure and, where applicable, its percentage.
                    switch (intType)
                    {
                        // For the dwelling count, the bar and its label show the same
                        // SelectedCount, formatted with N0, e.g. "1,204 dwellings affected".
                        case EnergyDataType.NoOfDwellings:
                            ((Box)objElement.Annotation).Label.Text = objResults.SelectedCount.ToString("N0") + " dwellings affected";
                            break;
                        // The percentage suffix is attached directly after the unit, and the
                        // helper is called with the current total first and the measure's value
                        // second, the same order used in the title.
                        case EnergyDataType.CO2reduction:
                            ((Box)objElement.Annotation).Label.Text = objResults.CO2reduction.ToString("N1") + " tonnes" + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissions, objResults.CO2reduction) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.CostSaving:
                            ((Box)objElement.Annotation).Label.Text = objResults.CostSaving.ToString("C0") + objGeneral1.GetCostPercentage(objResults.Current_EnergyCost, objResults.CostSaving) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.PEreduction:
                            ((Box)objElement.Annotation).Label.Text = objResults.PEreduction.ToString("N0") + " kWh" + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergy, objResults.PEreduction) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.SAPchange:
                            ((Box)objElement.Annotation).Label.Text = objResults.SAPchange.ToString("N2") + " SAP points in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.EIchange:
                            ((Box)objElement.Annotation).Label.Text = objResults.EIchange.ToString("N2") + " EI points in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        // For post-measure totals, the percentage compares the measure's resulting
                        // value with the current total, not the saving with it.
                        case EnergyDataType.CO2emissions:
                            ((Box)objElement.Annotation).Label.Text = objResults.CO2emissions.ToString("N1") + " tonnes" + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissions, objResults.CO2emissions);
                            break;
                        case EnergyDataType.EnergyCost:
                            ((Box)objElement.Annotation).Label.Text = objResults.EnergyCost.ToString("C0") + objGeneral1.GetCostPercentage(objResults.Current_EnergyCost, objResults.EnergyCost);
                            break;
                        case EnergyDataType.PrimaryEnergy:
                            ((Box)objElement.Annotation).Label.Text = objResults.PrimaryEnergy.ToString("N0") + " kWh" + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergy, objResults.PrimaryEnergy);
                            break;
                        // SAP and EI values have no percentage suffix, no dwelling count and no
                        // payback.
                        case EnergyDataType.SAPvalue:
                            ((Box)objElement.Annotation).Label.Text = objResults.SAPvalue.ToString("N2") + " SAP points";
                            break;
                        case EnergyDataType.EIvalue:
                            ((Box)objElement.Annotation).Label.Text = objResults.EIvalue.ToString("N2") + " EI points";
                            break;
                        // Per-dwelling and per-m² labels use two decimals. CO2 is in tonnes per
                        // dwelling and in kg per m².
                        case EnergyDataType.CO2reductionD:
                            ((Box)objElement.Annotation).Label.Text = objResults.CO2reductionD.ToString("N2") + " tonnes" + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissionsD, objResults.CO2reductionD) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.CostSavingD:
                            ((Box)objElement.Annotation).Label.Text = objResults.CostSavingD.ToString("C2") + objGeneral1.GetCostPercentage(objResults.Current_EnergyCostD, objResults.CostSavingD) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.PEreductionD:
                            ((Box)objElement.Annotation).Label.Text = objResults.PEreductionD.ToString("N2") + " kWh" + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergyD, objResults.PEreductionD) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.CO2emissionsD:
                            ((Box)objElement.Annotation).Label.Text = objResults.CO2emissionsD.ToString("N2") + " tonnes" + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissionsD, objResults.CO2emissionsD);
                            break;
                        case EnergyDataType.EnergyCostD:
                            ((Box)objElement.Annotation).Label.Text = objResults.EnergyCostD.ToString("C2") + objGeneral1.GetCostPercentage(objResults.Current_EnergyCostD, objResults.EnergyCostD);
                            break;
                        case EnergyDataType.PrimaryEnergyD:
                            ((Box)objElement.Annotation).Label.Text = objResults.PrimaryEnergyD.ToString("N2") + " kWh" + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergyD, objResults.PrimaryEnergyD);
                            break;
                        case EnergyDataType.CO2reductionM2:
                            ((Box)objElement.Annotation).Label.Text = objResults.CO2reductionM2.ToString("N2") + " kg" + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissionsM2, objResults.CO2reductionM2) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.CostSavingM2:
                            ((Box)objElement.Annotation).Label.Text = objResults.CostSavingM2.ToString("C2") + objGeneral1.GetCostPercentage(objResults.Current_EnergyCostM2, objResults.CostSavingM2) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.PEreductionM2:
                            ((Box)objElement.Annotation).Label.Text = objResults.PEreductionM2.ToString("N2") + " kWh" + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergyM2, objResults.PEreductionM2) + " in " + objResults.SelectedCount.ToString("N0") + " dwellings, payback in " + objResults.Payback.ToString("N1") + " years";
                            break;
                        case EnergyDataType.CO2emissionsM2:
                            ((Box)objElement.Annotation).Label.Text = objResults.CO2emissionsM2.ToString("N2") + " kg" + objGeneral1.GetCO2Percentage(objResults.Current_CO2emissionsM2, objResults.CO2emissionsM2);
                            break;
                        case EnergyDataType.EnergyCostM2:
                            ((Box)objElement.Annotation).Label.Text = objResults.EnergyCostM2.ToString("C2") + objGeneral1.GetCostPercentage(objResults.Current_EnergyCostM2, objResults.EnergyCostM2);
                            break;
                        case EnergyDataType.PrimaryEnergyM2:
                            ((Box)objElement.Annotation).Label.Text = objResults.PrimaryEnergyM2.ToString("N2") + " kWh" + objGeneral1.GetCostPercentage(objResults.Current_PrimaryEnergyM2, objResults.PrimaryEnergyM2);
                            break;
                    }
                    // Every series holds exactly one element. The series joins the collection only
                    // when the measure passed the filter, so skipped indices leave no empty series
                    // behind.
                    objSeries.Elements.Add(objElement);

                    // Add each chart element to Total Series Collection
                    objSCollection.Add(objSeries);
                }
            }

            // Clear Chart Series and add Chart Series Collection for Plot
            objChart.SeriesCollection.Clear();
            // The chart's existing series are cleared just before this, so a repeat refresh
            // replaces the previous bars instead of adding to them. RefreshChart then redraws with
            // all the settings applied above.
            objChart.SeriesCollection.Add(objSCollection);
            objChart.RefreshChart();
        }
    }
}
