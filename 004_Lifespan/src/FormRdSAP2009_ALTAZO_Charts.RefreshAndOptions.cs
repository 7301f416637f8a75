/*
 * Redraws the form's charts and handles its option and button events. RefreshCharts redraws the
 * five summary sub-charts and highlights the one that matches the current intEnergyDataType with
 * objSelectedColor. It then redraws the saved and total bar charts and, for the three reduction
 * measures only, the per-dwelling, per-m2 and source pie charts. The bright and hatched options
 * lead to a full RefreshCharts, while the colours-by list redraws only chartSaved. The PDF button
 * renders fourteen charts to bitmaps and writes them, one landscape page each, to a file under the
 * application path, which it then opens.
 */
#region Using Directives

using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

using dotnetCHARTING.WinForms;
using Lifespan.Custom_Controls;

#endregion

namespace Lifespan
{
	public partial class FormRdSAP2009_ALTAZO_Charts : System.Windows.Forms.Form
	{

		#region Methods

		/// <summary>
		/// Takes the measure in intEnergyDataType, maps it to the sub-chart to highlight and to the
		/// data types that feed the secondary charts, then redraws those charts with the mapped
		/// types.
		/// </summary>
		private void RefreshCharts()
		{
			Chart objChart = default(Chart);
			FormRdSAP2009_ALTAZO_Charts.EnergyDataType enuSelectedDataType = default(FormRdSAP2009_ALTAZO_Charts.EnergyDataType);
			FormRdSAP2009_ALTAZO_Charts.EnergyDataType enuSelectedDwellingDataType = default(FormRdSAP2009_ALTAZO_Charts.EnergyDataType);
			FormRdSAP2009_ALTAZO_Charts.EnergyDataType enuSelectedM2DataType = default(FormRdSAP2009_ALTAZO_Charts.EnergyDataType);
			FormRdSAP2009_ALTAZO_Charts.EnergyDataType enuLosingDwellingDataType = default(FormRdSAP2009_ALTAZO_Charts.EnergyDataType);
			FormRdSAP2009_ALTAZO_Charts.EnergyDataType enuLosingM2DataType = default(FormRdSAP2009_ALTAZO_Charts.EnergyDataType);
			FormRdSAP2009_ALTAZO_Charts.EnergyDataType enuSourceDataType = default(FormRdSAP2009_ALTAZO_Charts.EnergyDataType);
			FormRdSAP2009_ALTAZO_Charts.EnergyDataType enuDwellingSourceDataType = default(FormRdSAP2009_ALTAZO_Charts.EnergyDataType);
			FormRdSAP2009_ALTAZO_Charts.EnergyDataType enuM2SourceDataType = default(FormRdSAP2009_ALTAZO_Charts.EnergyDataType);
			// NoOfDwellings is the fallback for every mapped type. SAPchange, EIchange and
			// NoOfDwellings leave most of these unset, and only the reduction branch below reads
			// them.
			enuSelectedDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;
			enuSelectedDwellingDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;
			enuSelectedM2DataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;
			enuLosingDwellingDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;
			enuLosingM2DataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;
			enuSourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;
			enuDwellingSourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;
			enuM2SourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;

			SAP2005General.ShowHourglass(true);
			
			// All five sub-charts are redrawn before one of them is recoloured, so the highlight
			// colour is set after their redraw.
			RefreshSubChart(ref chartCO2Emissions, FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2reduction);
			RefreshSubChart(ref chartEnergyCost, FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CostSaving);
			RefreshSubChart(ref chartPrimaryEnergy, FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PEreduction);
            RefreshSubChart(ref chartSAPValue, FormRdSAP2009_ALTAZO_Charts.EnergyDataType.SAPchange);
            RefreshSubChart(ref chartEIValue, FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EIchange);

			// Example: CO2reduction highlights chartCO2Emissions. chartTotal then shows
			// CO2emissions, the dwelling pair shows CO2reductionD and CO2emissionsD, the m2 pair
			// shows CO2reductionM2 and CO2emissionsM2, and the three pies show the
			// CO2emissionsSource types.
			switch (intEnergyDataType) {
				case FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings:
					enuSelectedDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings;
					break;
				case FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2reduction:
					objChart = chartCO2Emissions;
					enuSelectedDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2emissions;
					enuSelectedDwellingDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2reductionD;
					enuLosingDwellingDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2emissionsD;
					enuSelectedM2DataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2reductionM2;
					enuLosingM2DataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2emissionsM2;
					enuSourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2emissionsSource;
					enuDwellingSourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2emissionsSourceD;
					enuM2SourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2emissionsSourceM2;
					break;
				case FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CostSaving:
					objChart = chartEnergyCost;
					enuSelectedDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EnergyCost;
					enuSelectedDwellingDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CostSavingD;
					enuLosingDwellingDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EnergyCostD;
					enuSelectedM2DataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CostSavingM2;
					enuLosingM2DataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EnergyCostM2;
					enuSourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EnergyCostSource;
					enuDwellingSourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EnergyCostSourceD;
					enuM2SourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EnergyCostSourceM2;
					break;
				case FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PEreduction:
					objChart = chartPrimaryEnergy;
					enuSelectedDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PrimaryEnergy;
					enuSelectedDwellingDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PEreductionD;
					enuLosingDwellingDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PrimaryEnergyD;
					enuSelectedM2DataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PEreductionM2;
					enuLosingM2DataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PrimaryEnergyM2;
					enuSourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PrimaryEnergySource;
					enuDwellingSourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PrimaryEnergySourceD;
					enuM2SourceDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PrimaryEnergySourceM2;
					break;
                // SAPchange and EIchange set only the highlighted chart and the total type. Their
                // dwelling, m2 and source types stay at NoOfDwellings, which does no harm because
                // the branch at the end excludes these measures.
                case FormRdSAP2009_ALTAZO_Charts.EnergyDataType.SAPchange:
                    objChart = chartSAPValue;
                    enuSelectedDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.SAPvalue;
                    break;
                case FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EIchange:
                    objChart = chartEIValue;
                    enuSelectedDataType = FormRdSAP2009_ALTAZO_Charts.EnergyDataType.EIvalue;
                    break;

			}

			// For NoOfDwellings the switch leaves objChart null, so this guard skips the highlight
			// for that case.
			if (intEnergyDataType != FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings) {
				objChart.Background.Color = objSelectedColor;
			}

			// chartSaved always gets the selected measure itself. chartTotal is redrawn only when
			// a measure other than NoOfDwellings is selected.
			RefreshBarChart(ref chartSaved, intEnergyDataType);
			if (intEnergyDataType != FormRdSAP2009_ALTAZO_Charts.EnergyDataType.NoOfDwellings) {
				RefreshBarChart(ref chartTotal, enuSelectedDataType);
			}

			// Only these three measures have per-dwelling, per-m2 and source breakdowns mapped
			// above.
			if (intEnergyDataType == FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CO2reduction 
                || intEnergyDataType == FormRdSAP2009_ALTAZO_Charts.EnergyDataType.CostSaving 
                || intEnergyDataType == FormRdSAP2009_ALTAZO_Charts.EnergyDataType.PEreduction)
            {

				RefreshBarChart(ref chartSavedDwelling, enuSelectedDwellingDataType);
				RefreshBarChart(ref chartSavedM2, enuSelectedM2DataType);
				RefreshBarChart(ref chartTotalDwelling, enuLosingDwellingDataType);
				RefreshBarChart(ref chartTotalM2, enuLosingM2DataType);
				RefreshPieChart(ref chartSource, enuSourceDataType);
				RefreshPieChart(ref chartSourceDwelling, enuDwellingSourceDataType);
				RefreshPieChart(ref chartSourceM2, enuM2SourceDataType);
				
			}

			SAP2005General.ShowHourglass(false);

		}

		/// <summary>
		/// Disposes the designer's component container, when there is one, before the base form
		/// releases its own resources.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		
		#endregion
		
        
		#region Events

		/// <summary>
		/// Swaps the five shared colour fields between a bright palette and a muted one, then
		/// redraws every chart through RefreshCharts.
		/// </summary>
		private void ChartBright_CheckedChanged(System.Object sender, System.EventArgs e)
		{

			if (ChartBright.Checked == true) {
				objRed = Color.Red;
				objOrange = Color.Orange;
				objGreen = Color.LimeGreen;
				objBlue = Color.Blue;
				objAnnotationColor = Color.LightYellow;
			} else {
				objRed = Color.Maroon;
				objOrange = Color.Chocolate;
				objGreen = Color.DarkOliveGreen;
				objBlue = Color.DeepSkyBlue;
				objAnnotationColor = Color.Snow;
			}

			RefreshCharts();

		}


		/// <summary>
		/// Does nothing but a full redraw. The checkbox state is not read here.
		/// </summary>
		private void ChartHatched_CheckedChanged(System.Object sender, System.EventArgs e)
		{

			RefreshCharts();
		}

		/// <summary>
		/// Redraws only chartSaved, so a change of this list leaves the other charts as they were.
		/// </summary>
		private void ChartColorsBy_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			SAP2005General.ShowHourglass(true);

			RefreshBarChart(ref chartSaved, intEnergyDataType);

			SAP2005General.ShowHourglass(false);
		}

		

		private void btnPDF_Click(System.Object sender, System.EventArgs e)
		{
			RdSAP2009.SAP2009General objGeneral1 = new RdSAP2009.SAP2009General();

			SAP2005General.ShowHourglass(true);

			// Same folder as the other CiHA exports: <application>\RdSAP2009Outputs\CiHA_<project code>
			String directoryName = objGeneral1.GetApplicationPath() + "RdSAP2009Outputs";
			// Each folder level is created in turn, parent first, before the project subfolder
			// name is appended.
			objGeneral1.CreateFolder(directoryName);
			directoryName = directoryName + @"\CiHA_" + objDef.ProjectCode;
			objGeneral1.CreateFolder(directoryName);

			// The file name is fixed, so every export of a project goes to the same path.
			String filePath = directoryName + "\\CiHA_Charts.pdf";

			// One landscape page a chart, the picture scaled to fit inside 30pt margins
			PdfSharpCore.Pdf.PdfDocument objDocument = new PdfSharpCore.Pdf.PdfDocument();
			// The order of this array is the page order of the PDF.
			foreach (Chart objChart in new Chart[] { chartSaved, chartTotal, chartSavedDwelling, chartTotalDwelling, chartSavedM2, chartTotalM2, chartSource, chartSourceDwelling, chartSourceM2, chartCO2Emissions, chartEnergyCost, chartPrimaryEnergy, chartSAPValue, chartEIValue })
			{
				byte[] abImage;
				// The bitmap is encoded to PNG bytes and both objects are disposed.
				// XImage.FromStream takes a factory, so it gets a fresh stream over those bytes.
				using (Bitmap objBitmap = objChart.GetChartBitmap())
				using (System.IO.MemoryStream objStream = new System.IO.MemoryStream())
				{
					objBitmap.Save(objStream, System.Drawing.Imaging.ImageFormat.Png);
					abImage = objStream.ToArray();
				}

				PdfSharpCore.Pdf.PdfPage objPage = objDocument.AddPage();
				objPage.Orientation = PdfSharpCore.PageOrientation.Landscape;
				using (PdfSharpCore.Drawing.XGraphics objGFX = PdfSharpCore.Drawing.XGraphics.FromPdfPage(objPage))
				using (PdfSharpCore.Drawing.XImage objImage = PdfSharpCore.Drawing.XImage.FromStream(() => new System.IO.MemoryStream(abImage)))
				{
					// Example: on an 842 by 595 point page the usable area is 782 by 535. A 1000
					// by 500 pixel image gives a scale of min(0.782, 1.07) = 0.782 and is drawn
					// 782 by 391 at (30, 30), aligned to the top left rather than centred.
					double dblWidth = objPage.Width.Point - 60, dblHeight = objPage.Height.Point - 60;
					double dblScale = Math.Min(dblWidth / objImage.PixelWidth, dblHeight / objImage.PixelHeight);
					objGFX.DrawImage(objImage, 30, 30, objImage.PixelWidth * dblScale, objImage.PixelHeight * dblScale);
				}
			}
			// The PDF is saved before the hourglass is cleared and before the file is opened with
			// its associated program.
			objDocument.Save(filePath);

			SAP2005General.ShowHourglass(false);

			// Display the Output File ...
			//
			System.Diagnostics.Process.Start(filePath);
		}

		/// <summary>
		/// Closing the form leads to Dispose above.
		/// </summary>
		private void btnClose_Click(System.Object sender, System.EventArgs e)
		{
			Close();
		}
		#endregion

	}
}
