/*
 * Draws the carbon-in-homes results for one assessment as a set of charts: five small summary
 * charts (CO₂, energy cost, primary energy, SAP and EI) plus bar and pie charts for saved, total
 * and per-source emissions, each for all dwellings, per dwelling and per m². InitCharts must be
 * called after construction; it stores the definition and results in fields that every refresh
 * method reads, fills the colour-by list and draws each chart in turn. RefreshSubChart builds one
 * summary chart. It makes a one-series combo chart of "remaining" against "reduction", or, for SAP
 * and EI, a pie with one series each for the current, potential and enhanced values. Its styling
 * comes from the shared colour fields and the 3D and hatched check boxes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlServerCe;
using RdSAP2009;
using dotnetCHARTING.WinForms;
using Label = dotnetCHARTING.WinForms.Label;


namespace Lifespan {
    public partial class FormRdSAP2009_ALTAZO_Charts : Form {
        
        /// <summary>
        /// Assessment definition passed to InitCharts; only its name is read by the shown code.
        /// </summary>
        private RdSAP2009.SAP2009Outputs.sCarbonInHomes_Def objDef;
        /// <summary>
        /// Results whose totals feed every chart; it stays null until InitCharts runs, so no
        /// refresh method may be called before that.
        /// </summary>
        private RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results objResults;
        /// <summary>
        /// Gradient angle for each chart area background; it keeps its default of 0 unless assigned
        /// elsewhere.
        /// </summary>
        private float dblAngle;

        /// <summary>
        /// Shared styling colours applied to every summary chart so they all look alike.
        /// </summary>
        private Color objBackgroundColor = Color.FromArgb(250, 250, 250);
        private Color objAnnotationColor = Color.Snow;
        private Color objGrad1 = Color.AliceBlue;
        private Color objGrad2 = Color.LightGray;
        private Color objLineColor = Color.Gray;
        private Color objGridColor = Color.Silver;
        private Color objSelectedColor = Color.Silver;
        private Color objHoverColor = Color.Ivory;

        /// <summary>
        /// Colours used, in this order, as the palette of each summary chart.
        /// </summary>
        private Color objRed = Color.Maroon;
        private Color objOrange = Color.Chocolate;
        private Color objGreen = Color.DarkOliveGreen;
        private Color objBlue = Color.Blue;

        /// <summary>
        /// Text shown for the colour-by list.
        /// </summary>
        private const string strPalette = "Palette";
        
        /// <summary>
        /// Choices offered in ChartColorsBy; InitCharts selects the first, the cost measure type.
        /// </summary>
        private const string strCostMeasure = "Cost Measure Type";
        private const string strPayback = "Payback Period (years)";
        private const string strImpact = "Impact";

        /// <summary>
        /// Data type of the highlighted summary chart; InitCharts starts it at CO₂ reduction,
        /// matching the chart it highlights.
        /// </summary>
        private EnergyDataType intEnergyDataType;

        private System.ComponentModel.IContainer components;
        private TableLayoutPanel tlpMain;
        private DottedLine dlFooter;
        private Chart chartSaved;
        internal System.Windows.Forms.Label lblAssessmentName;
        internal System.Windows.Forms.Label lblNoOfProperties;
        private Chart chartCO2Emissions;
        private Chart chartEnergyCost;
        private Chart chartEIValue;
        private Chart chartSAPValue;
        private Lifespan.Custom_Controls.EnhancedCheckBox Chart3D;
        private DottedLine dlHeader;
        internal ComboBox ChartColorsBy;
        private TableLayoutPanel tlpFooterRight;
        internal System.Windows.Forms.Label lblChartColorsBy;
        internal System.Windows.Forms.Label lblLow;
        internal System.Windows.Forms.Label lblMedium;
        internal System.Windows.Forms.Label lblHigh;
        internal System.Windows.Forms.Label lblLegendTitle;
        internal System.Windows.Forms.Label lblLegendLow;
        internal System.Windows.Forms.Label lblLegendHigh;
        internal System.Windows.Forms.Label lblLegendMedium;
        private Chart chartPrimaryEnergy;
        private TableLayoutPanel tlpHeader;
        private Lifespan.Custom_Controls.EnhancedCheckBox ChartBright;
        private TableLayoutPanel tlpFooterLeft;
        private Lifespan.Custom_Controls.EnhancedCheckBox ChartHatched;
        private TabControl tcMain;
        private TabPage tpPotentialSaved;
        private TabPage tpPotentialTotal;
        private Chart chartTotal;
        private TabPage tpPotentialSavedM2;
        private TabPage tpPotentialTotalM2;
        internal Button btnPDF;
        internal Button btnClose;
        private Chart chartSavedM2;
        private Chart chartTotalM2;
        private TabPage tpPotentialSavedDwelling;
        private TabPage tpPotentialTotalDwelling;
        private Chart chartSavedDwelling;
        private Chart chartTotalDwelling;
        private TableLayoutPanel tlpLeft;
        private TabPage tpSource;
        private Chart chartSource;
        private TabPage tpSourceDwelling;
        private TabPage tpSourceM2;
        private Chart chartSourceDwelling;
        private Chart chartSourceM2;

        /// <summary>
        /// Nothing is drawn here; the caller must pass the data through InitCharts before the
        /// charts show anything.
        /// </summary>
        public FormRdSAP2009_ALTAZO_Charts() {
            InitializeComponent();
            this.Load += new EventHandler(this.Form_Load);
            this.HelpRequested += new HelpEventHandler(this.Form_HelpRequested);
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.Form_HelpButtonClicked);
        }

        /// <summary>
        /// Stores the data, sets the header labels and builds every chart, leaving the CO₂ summary
        /// chart highlighted as the current one.
        /// </summary>
        public void InitCharts(RdSAP2009.SAP2009Outputs.sCarbonInHomes_Def objDef, RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results objResults) {
            // Shows the busy cursor while the charts are built; it is switched back off after the
            // last chart is drawn.
            SAP2005General.ShowHourglass(true);

            // These fields must be set before any refresh call, since each refresh method reads
            // objResults.
            this.objDef = objDef;
            this.objResults = objResults;

            intEnergyDataType = EnergyDataType.CO2reduction;

            lblAssessmentName.Text = objDef.AssessmentName;
            // "N0" adds group separators and drops decimals, so a count of 12345 shows as "Total
            // No of Dwellings = 12,345" in an English culture.
            lblNoOfProperties.Text = "Total No of Dwellings = " + objResults.TotalCount.ToString("N0");

            // Fills the colour-by list and selects its first entry.
            SAP2005General.FillListPA(ref ChartColorsBy, new string[] { strCostMeasure, strPayback, strImpact });
            ChartColorsBy.SelectedIndex = 0;

            // The five summary charts, each built from the same results with its own data type.
            RefreshSubChart(ref chartCO2Emissions, EnergyDataType.CO2reduction);
            RefreshSubChart(ref chartEnergyCost, EnergyDataType.CostSaving);
            RefreshSubChart(ref chartPrimaryEnergy, EnergyDataType.PEreduction);
            RefreshSubChart(ref chartSAPValue, EnergyDataType.SAPchange);
            RefreshSubChart(ref chartEIValue, EnergyDataType.EIchange);

            // Bar charts of the CO₂ saved, for all dwellings, per dwelling and per m².
            RefreshBarChart(ref chartSaved, EnergyDataType.CO2reduction);
            RefreshBarChart(ref chartSavedDwelling, EnergyDataType.CO2reductionD);
            RefreshBarChart(ref chartSavedM2, EnergyDataType.CO2reductionM2);

            // Bar charts of the total CO₂ emitted, at the same three scales.
            RefreshBarChart(ref chartTotal, EnergyDataType.CO2emissions);
            RefreshBarChart(ref chartTotalDwelling, EnergyDataType.CO2emissionsD);
            RefreshBarChart(ref chartTotalM2, EnergyDataType.CO2emissionsM2);

            // Pie charts of CO₂ by source, at the same three scales.
            RefreshPieChart(ref chartSource, EnergyDataType.CO2emissionsSource);
            RefreshPieChart(ref chartSourceDwelling, EnergyDataType.CO2emissionsSourceD);
            RefreshPieChart(ref chartSourceM2, EnergyDataType.CO2emissionsSourceM2);

            //Highlight current chart
            chartCO2Emissions.Background.Color = objSelectedColor;

            // Turns the busy cursor off once every chart has been drawn.
            SAP2005General.ShowHourglass(false);
        }
        
        /// <summary>
        /// Rebuilds one summary chart from objResults. For CO₂, cost and primary energy it makes a
        /// combo chart with a single series holding two elements, the amount remaining and the
        /// reduction. For SAP and EI it makes a pie with three one-element series: current,
        /// potential and enhanced. Any series already on the chart is replaced.
        /// </summary>
        private void RefreshSubChart(ref Chart objChart, EnergyDataType intType) {
            // Used only to format the percentage text appended to the annotations.
            RdSAP2009.SAP2009General objProc = new RdSAP2009.SAP2009General();
            SeriesCollection objSC = new SeriesCollection();
            Series objSeries = null;
            dotnetCHARTING.WinForms.Element objElement;
            bool blnBarChart;
            double dblBase;
            double dblEnhanced;
            string strHeader;

            objChart.TempDirectory = "temp";
            // Palette order is red, orange, green.
            objChart.Palette = new Color[] { objRed, objOrange, objGreen };

            // Title line, for example Current_CO2emissions = 1234.56 gives "Current CO₂ = 1,234.6
            // tonnes per year"; "C0" formats the cost as currency in the current culture with no
            // decimals.
            if (intType == EnergyDataType.CO2reduction) {
                strHeader = "Current CO₂ = " + objResults.Current_CO2emissions.ToString("N1") + " tonnes per year";
            }
            else if (intType == EnergyDataType.CostSaving) {
                strHeader = "Current Energy Cost = " + objResults.Current_EnergyCost.ToString("C0") + " per year";
            }
            else if (intType == EnergyDataType.PEreduction) {
                strHeader = "Current Energy Use = " + objResults.Current_PrimaryEnergy.ToString("N0") + " kWh per year";
            }
            else if (intType == EnergyDataType.SAPchange) {
                strHeader = "SAP Increase";
            }
            else {
                strHeader = "EI Increase";
            }

            // The three reduction types become bar-style combo charts; SAP and EI become pies with
            // a stacked X scale.
            if (intType == EnergyDataType.CO2reduction || intType == EnergyDataType.CostSaving || intType == EnergyDataType.PEreduction) {
                //bar chart if not potential value arrow
                objChart.Type = dotnetCHARTING.WinForms.ChartType.Combo;
                blnBarChart = true;
            }
            else {
                objChart.Type = dotnetCHARTING.WinForms.ChartType.Pie;
                blnBarChart = false;
                objChart.XAxis.Scale = dotnetCHARTING.WinForms.Scale.Stacked;
            }

            // 3D and hatching follow the check boxes, so toggling them needs a refresh to take
            // effect.
            objChart.Use3D = Chart3D.Checked;

            objChart.Background.Color = objBackgroundColor;
            ((UserControl)objChart).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;

            objChart.ShadingEffectMode = dotnetCHARTING.WinForms.ShadingEffectMode.Two;

            if (ChartHatched.Checked) {
                objChart.HatchStylePaletteName = dotnetCHARTING.WinForms.HatchStylePalette.Percent50;
            }
            else {
                objChart.HatchStylePaletteName = dotnetCHARTING.WinForms.HatchStylePalette.Solid;
            }

            objChart.ChartArea.ClearColors();
            objChart.ChartArea.Background = new Background(objGrad1, objGrad2, dblAngle);
            objChart.ChartArea.Line.Color = objLineColor;
            objChart.XAxis.DefaultTick.GridLine.Color = objGridColor;
            objChart.YAxis.DefaultTick.GridLine.Color = objGridColor;
            objChart.XAxis.DefaultTick.GridLine.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
            objChart.YAxis.DefaultTick.GridLine.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;

            objChart.TitleBox.Position = dotnetCHARTING.WinForms.TitleBoxPosition.Inside;
            objChart.TitleBox.CornerTopLeft = dotnetCHARTING.WinForms.BoxCorner.Round;
            objChart.TitleBox.CornerTopRight = dotnetCHARTING.WinForms.BoxCorner.Round;
            objChart.TitleBox.Label.Text = strHeader;
            objChart.TitleBox.Label.Font = new Font("Arial", 8, FontStyle.Bold);
            objChart.TitleBox.Label.Color = Color.MidnightBlue;
            objChart.TitleBox.Background.Color = Color.White;
            objChart.LegendBox.Visible = false;

            // Both branches create a new series, so objSeries is never null before the first
            // element is added.
            if (blnBarChart) {
                objSeries = new Series();
            }

            if (!blnBarChart) {
                objSeries = new Series();
            }

            string strLabel;

            // First element is the amount left after the enhanced measures. For example, current
            // CO₂ of 100 tonnes with a reduction of 30 gives 70, labelled "CO₂ Remaining". For SAP
            // and EI the base is 0 and the value is the current rating.
            if (intType == EnergyDataType.CO2reduction) {
                dblBase = objResults.Current_CO2emissions;
                dblEnhanced = objResults.Current_CO2emissions - objResults.Enhanced_CO2reduction;
                strLabel = "CO₂ Remaining";
            }
            else if (intType == EnergyDataType.CostSaving) {
                dblBase = objResults.Current_EnergyCost;
                dblEnhanced = objResults.Current_EnergyCost - objResults.Enhanced_CostSaving;
                strLabel = "Cost Remaining";
            }
            else if (intType == EnergyDataType.PEreduction) {
                dblBase = objResults.Current_PrimaryEnergy;
                dblEnhanced = objResults.Current_PrimaryEnergy - objResults.Enhanced_PEreduction;
                strLabel = "Energy Remaining";
            }
            else if (intType == EnergyDataType.SAPchange) {
                dblBase = 0;
                dblEnhanced = objResults.Current_SAPvalue;
                strLabel = "Current";
            }
            else {
                dblBase = 0;
                dblEnhanced = objResults.Current_EIvalue;
                strLabel = "Current";
            }


            objElement = new dotnetCHARTING.WinForms.Element(strLabel);
            // Hatching is applied per element as well as through the hatch palette chosen above.
            if (ChartHatched.Checked) {
                objElement.HatchStyle = System.Drawing.Drawing2D.HatchStyle.LightUpwardDiagonal;
                objElement.HatchColor = Color.FromArgb(100, Color.LightGray);
            }
            objElement.YValue = dblEnhanced;

            objElement.Annotation = new dotnetCHARTING.WinForms.Annotation();
            objElement.Annotation.DynamicSize = true;
            objElement.Annotation.Background.Color = objAnnotationColor;
            // Bar annotations sit above the bar, with a bold header and rounded corners; pie
            // annotations are placed automatically and get no header label.
            if (blnBarChart) {
                objElement.Annotation.Orientation = dotnetCHARTING.WinForms.Orientation.Top;
            }
            else {
                objElement.Annotation.Orientation = dotnetCHARTING.WinForms.Orientation.Auto;
            }

            if (blnBarChart) {
                objElement.Annotation.HeaderLabel = new Label(strLabel, new Font("Arial", 8, FontStyle.Bold), Color.MidnightBlue);
            }
            objElement.Annotation.HeaderBackground.Color = Color.White;
            if (blnBarChart) {
                objElement.Annotation.DefaultCorner = BoxCorner.Round;
            }

            // The percentage suffix comes from SAP2009General using the base and the element
            // value; primary energy reuses the cost version of the percentage.
            if (intType == EnergyDataType.CO2reduction) {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("N1") + " tonnes" + objProc.GetCO2Percentage(dblBase, dblEnhanced);
            }
            else if (intType == EnergyDataType.CostSaving) {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("C0") + objProc.GetCostPercentage(dblBase, dblEnhanced);
            }
            else if (intType == EnergyDataType.PEreduction) {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("N0") + " kWh" + objProc.GetCostPercentage(dblBase, dblEnhanced);
            }
            else if (intType == EnergyDataType.SAPchange) {
                // SAP and EI values show two decimals with no unit or percentage.
                objElement.Annotation.Label.Text = dblEnhanced.ToString("N2");
            }
            else {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("N2");
            }

            objSeries.Elements.Add(objElement);

            // A pie gets one series per element, so the current value's series is added now. A bar
            // chart keeps the same series so that its second element joins it.
            if (!blnBarChart) {
                objSC.Add(objSeries);
            }

            //if added latest potential value, create new chart enhanced
            if (!blnBarChart) {
                // The potential value is drawn only for SAP and EI. The else branch covers EI,
                // because only those two types reach this block.
                objSeries = new Series();

                double dblPotential;

                if (intType == EnergyDataType.SAPchange) {
                    dblPotential = objResults.Potential_SAPvalue;
                    strLabel = "Potential";
                } else {
                    dblPotential = objResults.Potential_EIvalue;
                    strLabel = "Potential";
                }

                objElement = new dotnetCHARTING.WinForms.Element(strLabel);
                if (ChartHatched.Checked) {
                    objElement.HatchStyle = System.Drawing.Drawing2D.HatchStyle.LightUpwardDiagonal;
                    objElement.HatchColor = Color.FromArgb(100, Color.LightGray);
                }
                // The potential element has no header label or rounded corners, whatever the chart
                // type.
                objElement.YValue = dblPotential;

                objElement.Annotation = new dotnetCHARTING.WinForms.Annotation();
                objElement.Annotation.DynamicSize = true;
                objElement.Annotation.Background.Color = objAnnotationColor;
                objElement.Annotation.Orientation = dotnetCHARTING.WinForms.Orientation.Auto;
                objElement.Annotation.Label.Text = dblPotential.ToString("N2");

                objSeries.Elements.Add(objElement);

                objSC.Add(objSeries);
            }
                        

            // A pie starts a third series for the enhanced value; a bar chart keeps adding to its
            // single series.
            if (!blnBarChart) {
                objSeries = new Series();
            }

            // Second element is the reduction itself. Continuing the example, 30 tonnes is
            // labelled "CO₂ Reduction" and its percentage is taken against the base of 100, so the
            // two bar values add up to the current total. For SAP and EI it is the enhanced
            // rating.
            if (intType == EnergyDataType.CO2reduction) {
                dblBase = objResults.Current_CO2emissions;
                dblEnhanced = objResults.Enhanced_CO2reduction;
                strLabel = "CO₂ Reduction";
            }
            else if (intType == EnergyDataType.CostSaving) {
                dblBase = objResults.Current_EnergyCost;
                dblEnhanced = objResults.Enhanced_CostSaving;
                strLabel = "Cost Saving";
            }
            else if (intType == EnergyDataType.PEreduction) {
                dblBase = objResults.Current_PrimaryEnergy;
                dblEnhanced = objResults.Enhanced_PEreduction;
                strLabel = "Energy Saving";
            }
            else if (intType == EnergyDataType.SAPchange) {
                dblBase = 0;
                dblEnhanced = objResults.Enhanced_SAPvalue;
                strLabel = "Enhanced";
            }
            else {
                dblBase = 0;
                dblEnhanced = objResults.Enhanced_EIvalue;
                strLabel = "Enhanced";
            }

            objElement = new dotnetCHARTING.WinForms.Element(strLabel);
            if (ChartHatched.Checked) {
                objElement.HatchStyle = System.Drawing.Drawing2D.HatchStyle.LightUpwardDiagonal;
                objElement.HatchColor = Color.FromArgb(100, Color.LightGray);
            }
            objElement.YValue = dblEnhanced;

            objElement.Annotation = new dotnetCHARTING.WinForms.Annotation();
            objElement.Annotation.Background.Color = objAnnotationColor;
            objElement.Annotation.DynamicSize = true;
            if (blnBarChart) {
                // The reduction annotation sits below its bar, keeping it apart from the
                // "remaining" annotation placed above.
                objElement.Annotation.Orientation = dotnetCHARTING.WinForms.Orientation.Bottom;
            }
            else {
                objElement.Annotation.Orientation = dotnetCHARTING.WinForms.Orientation.Auto;
            }
            
            if (blnBarChart) {
                objElement.Annotation.HeaderLabel = new Label(strLabel, new Font("Arial", 8, FontStyle.Bold), Color.MidnightBlue);
            }
            objElement.Annotation.HeaderBackground.Color = Color.White;
            if (blnBarChart) {
                objElement.Annotation.DefaultCorner = BoxCorner.Round;
            }

            if (intType == EnergyDataType.CO2reduction) {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("N1") + " tonnes" + objProc.GetCO2Percentage(dblBase, dblEnhanced);
            }
            else if (intType == EnergyDataType.CostSaving) {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("C0") + objProc.GetCostPercentage(dblBase, dblEnhanced);
            }
            else if (intType == EnergyDataType.PEreduction) {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("N0") + " kWh" + objProc.GetCostPercentage(dblBase, dblEnhanced);
            }
            else if (intType == EnergyDataType.SAPchange) {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("N2");
            }
            else {
                objElement.Annotation.Label.Text = dblEnhanced.ToString("N2");
            }

            objSeries.Elements.Add(objElement);

            // After this a pie holds three series: current, potential and enhanced.
            if (!blnBarChart) {
                objSC.Add(objSeries);
            }


            // A bar chart adds its single series, now holding both the remaining and the reduction
            // elements.
            if (blnBarChart) {
                objSC.Add(objSeries);
            }

            // Clearing first stops repeated refreshes from piling old series onto the chart.
            objChart.SeriesCollection.Clear();
            objChart.SeriesCollection.Add(objSC);

            // Redraws the chart with the new series and styling.
            objChart.RefreshChart();
        }

    }
}
