/*
 * Serves the menu items of the property assets form: some open dialogs that act on the selected or
 * filtered addresses, and others build reports. Each dialog gets LoadPropertyAddressList as a
 * callback, so it can make this form reload its address list. The spreadsheet reports share one
 * pattern. They build a WHERE clause from the current filters or from the scope picked in the
 * report dialog, wrap it in report-specific SQL, and hand the query to AsposeCellsWrapper. The
 * wrapper runs on a new thread held in the field t while a progress form follows its events. The
 * Home Finder and SAP 2001 reports build Word documents directly, from a template file and from an
 * embedded mail-merge resource.
 */
namespace Lifespan
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.Data;
	using System.Drawing;
	using System.IO;
	using System.Windows.Forms;


	using System.Threading;

	using Lifespan.Common;
	using Lifespan.Core;
	using Lifespan.Business_Objects;
	using Aspose.Words;
	using Aspose.Cells;
	using RdSAP983Calculation;

	public partial class PropertyAssets : System.Windows.Forms.Form
	{
		/// <summary>
		/// Copies components from the (parent) source building to the (child) target address
		/// </summary>
		private void copyComponentsToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// don't allow this if there are no addresses selected
			if (this.dynamicPropertyList.VirtualModeSelectedItems.Count <= 0) return;

			// Only the first selected row is used, even when more are selected. Its Tag holds the
			// property code, which becomes the source passed to the copy dialog.
			int source = Convert.ToInt32(this.dynamicPropertyList.VirtualModeSelectedItems[0].Tag);
			// The dialog is loaded with the source code and a CopyOptions(true) before it is shown
			// modally, so this handler waits until the dialog closes.
			FormCopyComponents f = new FormCopyComponents();
			f.LoadFormData(source, new FormCopyComponents.CopyOptions(true));
			f.ShowDialog();
		}

		/// <summary>
		/// Hides or displays the summary window for selected properties
		/// </summary>
		private void hideSummaryWindowToolStripMenuItem_CheckedChanged(object sender, System.EventArgs e)
		{
			// The saved setting is the inverse of the menu check, and the lower panel is collapsed
			// with the same value, so the stored preference and the layout stay in step.
			SystemSettings.SummaryWindowHidden = !ShowSummaryWindowToolStripMenuItem.Checked;
			this.splitContainer2.Panel2Collapsed = !ShowSummaryWindowToolStripMenuItem.Checked;
		}

		/// <summary>
		/// Opens the Address Selection form with the option to unselect all for the active asset
		/// </summary>
		private void unselectALLPropertiesToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// LoadFormData(false) opens the selection dialog in its unselect mode, while the
			// select-all handler below passes true.
			FormAddress_Selection f = new FormAddress_Selection();
			f.LoadFormData(false);
			// The reload callback must be subscribed before ShowDialog, because the modal call
			// does not return until the dialog closes, and any reload request the dialog raises
			// happens while it is open.
			f.UpdateAddressList += new Lifespan.FormAddress_Selection.ReloadAddressList(LoadPropertyAddressList);
			f.ShowDialog();
		}

		/// <summary>
		/// Opens the Address Selection form with the option to select all for the active asset
		/// </summary>
		private void selectALLPropertiesToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			FormAddress_Selection f = new FormAddress_Selection();
			f.LoadFormData(true);
			f.UpdateAddressList += new Lifespan.FormAddress_Selection.ReloadAddressList(LoadPropertyAddressList);
			f.ShowDialog();
		}

		/// <summary>
		/// Deletes addresses starting from the first selected property. With an empty selection the
		/// guard returns before any dialog is created.
		/// </summary>
		private void deletePropertiesToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// don't allow this if there are no addresses selected
			if (this.dynamicPropertyList.VirtualModeSelectedItems.Count <= 0) return;

			int intPropertyCode = Convert.ToInt32(this.dynamicPropertyList.VirtualModeSelectedItems[0].Tag);
			FormAddress_Delete f = new FormAddress_Delete();
			// The reload callback is wired before LoadFormData, so it is already in place if
			// loading or the dialog asks for a list refresh.
			f.UpdateAddressList += new Lifespan.FormAddress_Delete.ReloadAddressList(LoadPropertyAddressList);
			f.LoadFormData(intPropertyCode);
			f.ShowDialog();
		}

		/// <summary>
		/// Opens the UPRN paste dialog. Its ReloadAddressList event is routed to
		/// LoadPropertyAddressList so pasted codes can refresh the list.
		/// </summary>
		private void PasteUprnsToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			PropertyAssets_PasteUprns f = new PropertyAssets_PasteUprns();
			f.ReloadAddressList += new PropertyAssets_PasteUprns.ReloadAddressListDelegate(LoadPropertyAddressList);
			f.ShowDialog();
		}

        /// <summary>
        /// Opens the "properties containing" search. Like the selection dialogs, it refreshes this
        /// form's list through the subscribed callback.
        /// </summary>
        private void showPropertiesContainingToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			FormPropertiesContaining f = new FormPropertiesContaining();
			f.UpdateAddressList += new Lifespan.FormPropertiesContaining.ReloadAddressList(LoadPropertyAddressList);
			f.ShowDialog();
		}

		/// <summary>
		/// Exports UPRN and address columns for the chosen properties to a spreadsheet. The report
		/// dialog supplies the scope (intApply), the save format and the file path.
		/// </summary>
		private void listPropertiesToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			FormReport_Cells f = new FormReport_Cells();
			f.LoadFormData("List");
			// A cancelled dialog returns before the cursor is changed, so the finally block has
			// nothing to restore.
			if (f.ShowDialog() == DialogResult.Cancel) return;

			try
			{
				this.Cursor = Cursors.WaitCursor;

				string strSql;

				// get the relevant surveys 
				ArrayList dependingTables = new ArrayList();
				// The table names collected here are handed to BuildDatabaseQueryJoins, whose
				// joins are appended straight after the FROM table.
				dependingTables.Add("Surveys - Properties");
				// With paApplyAll, the custom filters and the current asset filter are combined. A
				// custom filter X gives "(X) and " followed by the asset filter, while an empty
				// custom filter leaves the asset filter alone. Any other scope uses an IN list of
				// property codes from GetPropertyCodeInCriteria.
				if (f.intApply == Utilities.paApply.paApplyAll)
				{
					strSql = Lifespan.Core.Utilities.PropertyFilter.CustomFilters.BuildDatabaseQuery();
					if (!string.IsNullOrEmpty(strSql)) strSql = "(" + strSql + ") and ";

					strSql += Lifespan.Core.Utilities.PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery();
				}
				else
				{
					strSql = "[Surveys - Properties].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(f.intApply);
				}

				// strSql held only the WHERE condition up to this point. It is now replaced by the
				// full query, with that condition placed after "where" and the rows ordered by
				// UPRN.
				strSql = "\r\n" +
					"\r\nselect " +
					"\r\n[Surveys - Properties].[UPRN], " +
					"\r\n[Surveys - Properties].Address1, " +
					"\r\n[Surveys - Properties].Address2, " +
					"\r\n[Surveys - Properties].Town, " +
					"\r\n[Surveys - Properties].County, " +
					"\r\n[Surveys - Properties].Postcode " +
					"\r\n" +
					"\r\nfrom [Surveys - Properties] " + Utilities.PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(dependingTables, true) +

					"\r\n" +
					"\r\nwhere " + strSql +
					"\r\n" +
					"\r\norder by [UPRN]";

				// The wrapper gets the finished query, the report title, two true flags and the
				// save format chosen in the dialog.
				AsposeCellsWrapper oAW = new AsposeCellsWrapper(strSql, "List of Properties", true, true, f.SaveFormat);
				oAW.CustomReportName = f.FilePath; // sit it for when users 'save as'

				// The progress form runs in ProgressBarOnly mode. The wrapper drives it only
				// through the three events hooked below.
				PropertyAssetsProgressBar f1 = new PropertyAssetsProgressBar();
				f1.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

				// Hook up the progress events so we can track the progress in the progress bar. Needs to cross thread boundaries as too
				// much work for the database server to do
				oAW.ResetProgressEvent += new Lifespan.Core.AsposeCellsWrapper.ResetProgressEventDelegate(f1.ResetProgress);
				// All three handlers are attached before the thread starts, so no reset, update or
				// cancel raised by the worker can fire before a listener exists.
				oAW.UpdateProgressEvent += new Lifespan.Core.AsposeCellsWrapper.UpdateProgressEventDelegate(f1.UpdateProgress);
				oAW.CancelledEvent += new Lifespan.Core.AsposeCellsWrapper.CancelledEventDelegate(f1.Cancelled);

				// Show rather than ShowDialog keeps the progress form non-modal, so this handler
				// can go on to start the worker and return.
				f1.Show();

				// GenerateExcelDocument runs on its own thread, and the reference replaces
				// whatever t held before. The surrounding try only covers setup, so exceptions
				// thrown inside GenerateExcelDocument on that thread are not caught by this
				// handler.
				t = new Thread(new ThreadStart(oAW.GenerateExcelDocument));
				t.Name = "GenerateExcelDocument";
				t.Start();
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to produce the requested report at this time.", ex);
			}
			finally
			{
				// The cursor goes back to default as soon as the thread is launched, not when the
				// report finishes.
				this.Cursor = Cursors.Default;
			}
		}

		private void listPropertiesWithAttachedSurveysToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// This report is built entirely by AddressBusObj. No dialog, filter or progress form
			// from this form is involved.
			AddressBusObj boAddress = new AddressBusObj();
			boAddress.GenerateAttachedSurveyReport();

		}

		/// <summary>
		/// Follows the same filter, thread and progress pattern as the plain property list, with
		/// the Comments column added.
		/// </summary>
		private void listPropertiesWithNotesToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			FormReport_Cells f = new FormReport_Cells();
			f.LoadFormData("List");
			if (f.ShowDialog() == DialogResult.Cancel) return;

			try
			{
				this.Cursor = Cursors.WaitCursor;

				string strSql;

				// get the relevant surveys 
				ArrayList dependingTables = new ArrayList();
				dependingTables.Add("Surveys - Properties");
				if (f.intApply == Utilities.paApply.paApplyAll)
				{
					strSql = Lifespan.Core.Utilities.PropertyFilter.CustomFilters.BuildDatabaseQuery();
					if (!string.IsNullOrEmpty(strSql)) strSql = "(" + strSql + ") and ";

					strSql += Lifespan.Core.Utilities.PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery();
				}
				else
				{
					strSql = "[Surveys - Properties].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(f.intApply);
				}

				// The query matches the plain list apart from the trailing Comments column.
				// Because of that column, Postcode now needs a comma after it.
				strSql = "\r\nselect " +
					"\r\n[Surveys - Properties].[UPRN], " +
					"\r\n[Surveys - Properties].Address1, " +
					"\r\n[Surveys - Properties].Address2, " +
					"\r\n[Surveys - Properties].Town, " +
					"\r\n[Surveys - Properties].County, " +
					"\r\n[Surveys - Properties].Postcode, " +
					"\r\n[Surveys - Properties].Comments " +
					"\r\n" +
					"\r\nfrom [Surveys - Properties] " + Utilities.PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(dependingTables, true) +

					"\r\n" +
					"\r\nwhere " + strSql +
					"\r\n" +
					"\r\norder by [UPRN]";

				AsposeCellsWrapper oAW = new AsposeCellsWrapper(strSql, "Properties with Surveyors Notes", true, true, f.SaveFormat);
				oAW.CustomReportName = f.FilePath; // sit it for when users 'save as'

				PropertyAssetsProgressBar f1 = new PropertyAssetsProgressBar();
				f1.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

				// Hook up the progress events so we can track the progress in the progress bar. Needs to cross thread boundaries as too
				// much work for the database server to do
				oAW.ResetProgressEvent += new Lifespan.Core.AsposeCellsWrapper.ResetProgressEventDelegate(f1.ResetProgress);
				oAW.UpdateProgressEvent += new Lifespan.Core.AsposeCellsWrapper.UpdateProgressEventDelegate(f1.UpdateProgress);
				oAW.CancelledEvent += new Lifespan.Core.AsposeCellsWrapper.CancelledEventDelegate(f1.Cancelled);

				f1.Show();

				t = new Thread(new ThreadStart(oAW.GenerateExcelDocument));
				t.Name = "GenerateExcelDocument";
				t.Start();
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to produce the requested report at this time.", ex);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// Adds the four RdSAP 2005 rating columns to the address list, using the same scope
		/// handling and background export.
		/// </summary>
		private void listPropertiesWithEnergyRatingsToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			FormReport_Cells f = new FormReport_Cells();
			f.LoadFormData("List");
			if (f.ShowDialog() == DialogResult.Cancel) return;

			try
			{
				this.Cursor = Cursors.WaitCursor;

				string strSql;

				// get the relevant surveys 
				ArrayList dependingTables = new ArrayList();
				dependingTables.Add("Surveys - Properties");
				// The ratings table is listed as well because the query joins it explicitly before
				// the filter joins are appended.
				dependingTables.Add("983 RdSAP2005-Surveys - Energy Survey - Improvement Measures");
				if (f.intApply == Utilities.paApply.paApplyAll)
				{
					strSql = Lifespan.Core.Utilities.PropertyFilter.CustomFilters.BuildDatabaseQuery();
					if (!string.IsNullOrEmpty(strSql)) strSql = "(" + strSql + ") and ";

					strSql += Lifespan.Core.Utilities.PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery();
				}
				else
				{
					strSql = "[Surveys - Properties].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(f.intApply);
				}

				// The LEFT OUTER JOIN keeps properties that have no ratings row, and their rating
				// cells come out null. A property with several matching rows appears once per row.
				strSql = "\r\nselect [Surveys - Properties].[UPRN]," +
					"\r\n[Surveys - Properties].Address1, " +
					"\r\n[Surveys - Properties].Address2, " +
					"\r\n[Surveys - Properties].Town, " +
					"\r\n[Surveys - Properties].County," +
					"\r\n[Surveys - Properties].Postcode, " +
					"\r\n[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_SAPrating] as [Current SAP Rating]," +
					"\r\n[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_SAPrating] as [Potential SAP Rating], " +
					"\r\n[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_EIrating] as [Current EI Rating], " +
					"\r\n[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_EIrating] as [Potential EI Rating] " +
					"\r\n" +
					"\r\nfrom [Surveys - Properties] " +
					"\r\nLEFT OUTER JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] ON " +
					"\r\n[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].PropertyCode = [Surveys - Properties].PropertyCode " + Utilities.PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(dependingTables, true) +

					"\r\n" +
					"\r\nwhere " + strSql +
					"\r\n" +
					"\r\norder by [UPRN]";

				AsposeCellsWrapper oAW = new AsposeCellsWrapper(strSql, "RdSAP 2005 Ratings", true, true, f.SaveFormat);
				oAW.CustomReportName = f.FilePath; // sit it for when users 'save as'

				PropertyAssetsProgressBar f1 = new PropertyAssetsProgressBar();
				f1.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

				// Hook up the progress events so we can track the progress in the progress bar. Needs to cross thread boundaries as too
				// much work for the database server to do
				oAW.ResetProgressEvent += new Lifespan.Core.AsposeCellsWrapper.ResetProgressEventDelegate(f1.ResetProgress);
				oAW.UpdateProgressEvent += new Lifespan.Core.AsposeCellsWrapper.UpdateProgressEventDelegate(f1.UpdateProgress);
				oAW.CancelledEvent += new Lifespan.Core.AsposeCellsWrapper.CancelledEventDelegate(f1.Cancelled);

				f1.Show();

				t = new Thread(new ThreadStart(oAW.GenerateExcelDocument));
				t.Name = "GenerateExcelDocument";
				t.Start();
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to produce the requested report at this time.", ex);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// Has the same shape as the RdSAP 2005 report, but reads the four ratings from
		/// P_Improvements_RDSAP.
		/// </summary>
		private void rdSap2009RatingsReport_Click(object sender, System.EventArgs e)
		{
			FormReport_Cells f = new FormReport_Cells();
			f.LoadFormData("List");
			if (f.ShowDialog() == DialogResult.Cancel) return;

			try
			{
				this.Cursor = Cursors.WaitCursor;

				string strSql;

				// get the relevant surveys 
				ArrayList dependingTables = new ArrayList();
				dependingTables.Add("Surveys - Properties");
				// P_Improvements_RDSAP is listed because the query joins it before the joins from
				// BuildDatabaseQueryJoins.
				dependingTables.Add("P_Improvements_RDSAP");
				if (f.intApply == Utilities.paApply.paApplyAll)
				{
					strSql = Lifespan.Core.Utilities.PropertyFilter.CustomFilters.BuildDatabaseQuery();
					if (!string.IsNullOrEmpty(strSql)) strSql = "(" + strSql + ") and ";

					strSql += Lifespan.Core.Utilities.PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery();
				}
				else
				{
					strSql = "[Surveys - Properties].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(f.intApply);
				}

				// The ratings are aliased to the same column headings as the 2005 report, and the
				// left join again keeps properties that have no ratings row.
				strSql = "\r\nselect " +
					"\r\n[Surveys - Properties].[UPRN], " +
					"\r\n[Surveys - Properties].Address1, " +
					"\r\n[Surveys - Properties].Address2," +
					"\r\n[Surveys - Properties].Town, " +
					"\r\n[Surveys - Properties].County, " +
					"\r\n[Surveys - Properties].Postcode, " +
					"\r\n[P_Improvements_RDSAP].[Current_SAPrating] as [Current SAP Rating], " +
					"\r\n[P_Improvements_RDSAP].[Potential_SAPrating] as [Potential SAP Rating], " +
					"\r\n[P_Improvements_RDSAP].[Current_EIrating] as [Current EI Rating], " +
					"\r\n[P_Improvements_RDSAP].[Potential_EIrating] as [Potential EI Rating] " +
					"\r\n" +
					"\r\nfrom [Surveys - Properties] " +
					"\r\nLEFT OUTER JOIN [P_Improvements_RDSAP] ON " +
					"\r\n[P_Improvements_RDSAP].PropertyCode = [Surveys - Properties].PropertyCode " + Utilities.PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(dependingTables, true) +

					"\r\n" +
					"\r\nwhere " + strSql +
					"\r\n" +
					"\r\norder by [UPRN]";

				AsposeCellsWrapper oAW = new AsposeCellsWrapper(strSql, "RdSAP 2009 Ratings", true, true, f.SaveFormat);
				oAW.CustomReportName = f.FilePath; // sit it for when users 'save as'

				PropertyAssetsProgressBar f1 = new PropertyAssetsProgressBar();
				f1.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

				// Hook up the progress events so we can track the progress in the progress bar. Needs to cross thread boundaries as too
				// much work for the database server to do
				oAW.ResetProgressEvent += new Lifespan.Core.AsposeCellsWrapper.ResetProgressEventDelegate(f1.ResetProgress);
				oAW.UpdateProgressEvent += new Lifespan.Core.AsposeCellsWrapper.UpdateProgressEventDelegate(f1.UpdateProgress);
				oAW.CancelledEvent += new Lifespan.Core.AsposeCellsWrapper.CancelledEventDelegate(f1.Cancelled);

				f1.Show();

				t = new Thread(new ThreadStart(oAW.GenerateExcelDocument));
				t.Name = "GenerateExcelDocument";
				t.Start();
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to produce the requested report at this time.", ex);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// Lists each property with an HHSRS status and a second status column that depends on the
		/// application's decent homes mode.
		/// </summary>
		private void listOfPropertiesWithComplianceToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			FormReport_Cells f = new FormReport_Cells();
			f.LoadFormData("List");
			if (f.ShowDialog() == DialogResult.Cancel) return;

			try
			{
				this.Cursor = Cursors.WaitCursor;

				// Here strSql holds only the WHERE condition, and the query text is built
				// separately in strQuery.
				string strSql;

				// get the relevant surveys 
				ArrayList dependingTables = new ArrayList();
				dependingTables.Add("Surveys - Properties");
				if (f.intApply == Utilities.paApply.paApplyAll)
				{
					strSql = Lifespan.Core.Utilities.PropertyFilter.CustomFilters.BuildDatabaseQuery();
					if (!string.IsNullOrEmpty(strSql)) strSql = "(" + strSql + ") and ";

					strSql += Lifespan.Core.Utilities.PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery();
				}
				else
				{
					strSql = "[Surveys - Properties].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(f.intApply);
				}

				// TOP 1 keeps each subquery to a single value so CASE can compare it. '1' maps to
				// Compliant, '0' to Non Compliant, and no row or any other value gives Not
				// Assessed. The HHSRS column ends with a comma because a second status column
				// always follows.
				string strQuery = "\r\n                select " +
					"\r\n                [Surveys - Properties].[UPRN]," +
					"\r\n                [Surveys - Properties].Address1, " +
					"\r\n                [Surveys - Properties].Address2, " +
					"\r\n                [Surveys - Properties].Town, " +
					"\r\n                [Surveys - Properties].County, " +
					"\r\n                [Surveys - Properties].Postcode, " +
					"\r\n                CASE (" +
					"\r\n                   select top 1 [Surveys - HHSRS].Compliant from [Surveys - HHSRS] " +
					"\r\n                   where [Surveys - HHSRS].PropertyCode = [Surveys - Properties].[PropertyCode] " +
					"\r\n                ) " +
					"\r\n                WHEN '1' " +
					"\r\n                THEN 'Compliant' " +
					"\r\n                WHEN '0' " +
					"\r\n                THEN 'Non Compliant' " +
					"\r\n                ELSE 'Not Assessed' " +
					"\r\n                END AS HHSRS, ";

				// WHQS mode reads [Surveys - WHQS] into a column named WHQS. Every other mode
				// reads [Surveys - Decent Homes 2] into [Decent Homes].
				if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
				{
					// Each branch ends the select list with a trailing space and no comma, because
					// the FROM text is appended directly after it.
					strQuery += "CASE (" +
						"\r\n                               select top 1 [Surveys - WHQS].Compliant from [Surveys - WHQS] " +
						"\r\n                               where [Surveys - WHQS].PropertyCode = [Surveys - Properties].[PropertyCode] " +
						"\r\n                           ) " +
						"\r\n                           WHEN '1' " +
						"\r\n                           THEN 'Compliant' " +
						"\r\n                           WHEN '0' " +
						"\r\n                           THEN 'Non Compliant' " +
						"\r\n                           ELSE 'Not Assessed' " +
						"\r\n                           END AS WHQS ";
				}
				else
				{
					strQuery += "CASE (" +
						"\r\n                              select top 1 [Surveys - Decent Homes 2].Compliant from [Surveys - Decent Homes 2] " +
						"\r\n                              where [Surveys - Decent Homes 2].PropertyCode = [Surveys - Properties].[PropertyCode] " +
						"\r\n                           ) " +
						"\r\n                           WHEN '1' " +
						"\r\n                           THEN 'Compliant' " +
						"\r\n                           WHEN '0' " +
						"\r\n                           THEN 'Non Compliant' " +
						"\r\n                           ELSE 'Not Assessed' " +
						"\r\n                           END AS [Decent Homes] ";
				}

				// The filter joins and the WHERE condition come after the status columns, and the
				// rows are again ordered by UPRN.
				strQuery +=
					"from [Surveys - Properties] " + Utilities.PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(dependingTables, true) +

					"\r\n                where " + strSql +
					"\r\n                order by [UPRN]";

				// strQuery is passed here, not strSql, because strSql still holds only the
				// condition.
				AsposeCellsWrapper oAW = new AsposeCellsWrapper(strQuery, "List of Properties with Compliance", true, true, f.SaveFormat);
				oAW.CustomReportName = f.FilePath; // sit it for when users 'save as'

				PropertyAssetsProgressBar f1 = new PropertyAssetsProgressBar();
				f1.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

				// Hook up the progress events so we can track the progress in the progress bar. Needs to cross thread boundaries as too
				// much work for the database server to do
				oAW.ResetProgressEvent += new Lifespan.Core.AsposeCellsWrapper.ResetProgressEventDelegate(f1.ResetProgress);
				oAW.UpdateProgressEvent += new Lifespan.Core.AsposeCellsWrapper.UpdateProgressEventDelegate(f1.UpdateProgress);
				oAW.CancelledEvent += new Lifespan.Core.AsposeCellsWrapper.CancelledEventDelegate(f1.Cancelled);

				f1.Show();

				t = new Thread(new ThreadStart(oAW.GenerateExcelDocument));
				t.Name = "GenerateExcelDocument";
				t.Start();
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to produce the requested report at this time.", ex);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		#region Home Finder
		/// <summary>
		/// Builds a Word document of property cards from the template next to the application. Each
		/// card is an HTML fragment filled from one property row, and the cards are grouped into
		/// batches, each placed in its own copy of the template.
		/// </summary>
		private void homeFinderToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			FormReport_Words f = new FormReport_Words();
			f.LoadFormData("Home Finder", false);
			if (f.ShowDialog() == DialogResult.Cancel) return;

			// This query always uses the IN list for the scope chosen in the dialog. Each scalar
			// subquery takes one value: the main photograph file name, or a named property
			// attribute.
			string strSql = "select Address1, Town, (SELECT TOP 1 [FileName] FROM [Surveys - Photographs] WHERE [Surveys - Photographs].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [MainPhotograph] = 1) As PhotographFilename, (SELECT TOP 1 [Value] FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [Attribute] = 'HFDescription1') As HFDescription1, (SELECT TOP 1 [Value] FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [Attribute] = 'HFDescription2') As HFDescription2, (SELECT TOP 1 [Value] FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [Attribute] = 'HFAvailableDate') As HFAvailableDate, (SELECT TOP 1 [Value] FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [Attribute] = 'HFReference') As HFReference from [Surveys - Properties] where PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(f.intApply);

			// The Aspose.Words licence is applied before any template Document is opened.
			Aspose.Words.License license = new Aspose.Words.License();
			license.SetLicense(Utilities.AsposeLicense);
			AsposeWordsWrapper oAW = new AsposeWordsWrapper();

			// The template is checked before any database work. A missing file shows its expected
			// path and returns before the cursor is changed.
			if (!File.Exists(Path.Combine(Utilities.GetApplicationDirectory(), "Home Finder Template.doc")))
			{
				MessageBox.Show("Could not find the template document for the Home Finder Report at the expected location:" + Environment.NewLine + Environment.NewLine + Path.Combine(Utilities.GetApplicationDirectory(), "Home Finder Template.doc"));
				return;
			}

			// doc stays as the unchanged template for cloning per batch. docOutput is a clone
			// whose sections are cleared, giving an empty document that each batch is appended to.
			Document doc = new Document(Path.Combine(Utilities.GetApplicationDirectory(), "Home Finder Template.doc"));
			Document docOutput = doc.Clone();
			docOutput.Sections.Clear();

			DocumentBuilder builder;

			// The connection is created outside the try so the finally block can dispose it.
			SQLServer dbHomeFinder = Utilities.CreateSqlServer();
			try
			{
				this.Cursor = Cursors.WaitCursor;

				DataTable dtHomeFinder = dbHomeFinder.GetDataTable(strSql);

				// The card markup comes from an embedded resource and carries placeholders such as
				// _Address1_ and _Photo_, which are replaced for each property.
				StreamReader iStreamReader = new StreamReader(Utilities.GetManifestResource("Home Finder InnerHtml.html"));
				string innerHtml = iStreamReader.ReadToEnd();

				// cnt starts at 1 and rises after each card, so a batch is written when cnt
				// reaches 9, which means after eight cards. numTablesToInsert is the number of
				// cards per table row, so eight cards make rows of 3, 3 and 2.
				const int numToInsert = 9;
				const int numTablesToInsert = 3;
				int cnt = 1;
				string html;
				ArrayList alHTML = new ArrayList();
				string strFilePath;
				System.Drawing.Image imgOriginal;
				AsposeWordsWrapper.DoubleSize imgSize;
				Image newImage;
				string strTempFile;
				Document docA;
				string html2;
				string htmlTemp;
				int cnt2 = 0;

				// Go thru each record and add to a temp variable
				for (int j = 0; j < dtHomeFinder.Rows.Count; j++)
				{
					// Don't use properties with no stock condition reference for home finder
					if (!string.IsNullOrEmpty(ConvertAdapter.ToString(dtHomeFinder.Rows[j]["HFReference"])))
					{
						html = innerHtml;
						html = html.Replace("_Address1_", ConvertAdapter.ToString(dtHomeFinder.Rows[j]["Address1"]));
						html = html.Replace("_Town_", ConvertAdapter.ToString(dtHomeFinder.Rows[j]["Town"]));
						html = html.Replace("_HFDescription1_", ConvertAdapter.ToString(dtHomeFinder.Rows[j]["HFDescription1"]));
						html = html.Replace("_HFDescription2_", ConvertAdapter.ToString(dtHomeFinder.Rows[j]["HFDescription2"]));
						html = html.Replace("_HFAvailableDate_", ConvertAdapter.ToString(dtHomeFinder.Rows[j]["HFAvailableDate"]));
						html = html.Replace("_HFReference_", ConvertAdapter.ToString(dtHomeFinder.Rows[j]["HFReference"]));

						// Put the photograph in
						if (string.IsNullOrEmpty(ConvertAdapter.ToString(dtHomeFinder.Rows[j]["PhotographFilename"])))
						{
							html = html.Replace("_Photo_", "No Photo");
						}
						else
						{
							// Photograph names are resolved against the configured photo folder. A
							// name whose file is missing falls back to "No Photo", the same as an
							// empty name.
							strFilePath = Path.Combine(SystemSettings.PhotoPath, ConvertAdapter.ToString(dtHomeFinder.Rows[j]["PhotographFilename"]));
							if (File.Exists(strFilePath))
							{
								imgOriginal = System.Drawing.Image.FromFile(strFilePath, true);
								// The thumbnail is made at the size GetMaximumImageSize returns
								// for a 400 by 400 limit, using the original width and height.
								imgSize = AsposeWordsWrapper.GetMaximumImageSize(ConvertAdapter.ToDouble(imgOriginal.Width), ConvertAdapter.ToDouble(imgOriginal.Height), 400, 400);
								newImage = imgOriginal.GetThumbnailImage(Convert.ToInt32(imgSize.width), Convert.ToInt32(imgSize.height), ThumbnailCallback, IntPtr.Zero);

								// Save the images somewhere where Aspose.Words can get it
								strTempFile = Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.InternetCache), ConvertAdapter.ToString(dtHomeFinder.Rows[j]["PhotographFilename"]));
								newImage.Save(strTempFile);
								// Both images are disposed as soon as the thumbnail is saved,
								// which releases the handle Image.FromFile holds on the original
								// photograph.
								newImage.Dispose();
								imgOriginal.Dispose();

								html = html.Replace("_Photo_", "<img src=\"" + strTempFile + "\" />");
							}
							else
							{
								html = html.Replace("_Photo_", "No Photo");
							}
						}

						alHTML.Add(html);

						cnt++;
					}

					// every nth record (or last record) insert the html into the output document
					if ((cnt == numToInsert) || (j == dtHomeFinder.Rows.Count - 1))
					{
						// write the html
						// Cater for 3 columns per row
						docA = doc.Clone();
						builder = new DocumentBuilder(docA);
						builder.MoveToBookmark("InsertHtml");
						html2 = "<table cellpadding=5 style\"width:1000;\">";
						htmlTemp = string.Empty;
						cnt2 = 0;
						for (int i = 0; i < alHTML.Count; i++)
						{
							// Each card becomes a cell. A row is closed after three cells or after
							// the last card, and cnt2 and htmlTemp are cleared for the next row.
							htmlTemp += "<td align=center valign=top style\"width:250;height:250;\">" + alHTML[i].ToString() + "</td>";
							cnt2++;
							if ((cnt2 == numTablesToInsert) || (i == alHTML.Count - 1))
							{
								html2 += "<tr>";
								html2 += htmlTemp;
								html2 += "</tr>";
								cnt2 = 0;
								htmlTemp = string.Empty;
							}
						}

						html2 += "</table>";

						builder.InsertHtml(html2);

						// Append in to the main output document properly
						oAW.AppendToDocument(docOutput, docA);
						cnt = 1; // reset the counter
						alHTML.Clear();
					} // if (cnt==n)
				} // for i=1 to counter

				// Save to disk
				oAW.CustomReportName = f.FilePath; // sit it for when users 'save as'
				// SaveDocument returns the name of the file written. With no rows nothing is
				// appended, and docOutput is saved with no sections.
				string strFileName = oAW.SaveDocument(docOutput, f.SaveFormat);

				//return the path
				if (f.LaunchAfterExport)
				{
					Lifespan.Core.Utilities.OpenInProgram(strFileName);
				}
				else
				{
					MessageBox.Show("Your file has been saved to " + strFileName, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information);
				}


			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to produce the requested report at this time.", ex);
			}
			finally
			{
				// The connection is disposed on success and on failure, and the cursor is restored
				// in both cases.
				dbHomeFinder.Dispose();
				this.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// Opens the same template the report reads, in its associated program, after the same
		/// existence check.
		/// </summary>
		private void editHomeFinderTemplateToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			if (!File.Exists(Path.Combine(Utilities.GetApplicationDirectory(), "Home Finder Template.doc")))
			{
				MessageBox.Show("Could not find the template document for the Home Finder Report at the expected location:" + Environment.NewLine + Environment.NewLine + Path.Combine(Utilities.GetApplicationDirectory(), "Home Finder Template.doc"));
				return;
			}

			Utilities.OpenInProgram(Path.Combine(Utilities.GetApplicationDirectory(), "Home Finder Template.doc"));
		}
		#endregion

		#region SAP 2001 relationship file
		/// <summary>
		/// Produces a Word report that pairs each property's SAP value and primary heating fuel
		/// with a value from SAP2001Relationships.
		/// </summary>
		private void rdSAP2005RdSAP2001RelationshipToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			try
			{
				this.Cursor = Cursors.WaitCursor;
				// Only properties with a SAPvalue above 0 and a matching improvements row are
				// listed. The columns are read by index: 2 is the rounded SAP value, 3 the fuel
				// text, and 4 an empty column filled in below.
				string strSql = "select [UPRN], dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address, ROUND([SAPvalue],2), [PrimaryHeatingFuel], '' As Sap2005Rating from [Surveys - Properties] inner join [Surveys - Energy Survey - Improvements] ON [Surveys - Energy Survey - Improvements].[PropertyCode] = [Surveys - Properties].[PropertyCode] where [SAPvalue]>0";

				SQLServer db = Lifespan.Core.Utilities.CreateSqlServer();
				DataTable dt = db.GetDataTable(strSql);
				SAP2001BusObj boSap2001 = new SAP2001BusObj();
				for (int i = 0; i < dt.Rows.Count; i++)
				{
					// We now have to ensure that we use the same file the SAP/RdSAP surveys use so that SAP2001 relationships can be 
					// consistently applied
					SAP2001BusObj.PrimaryHeatingFuel eFuel = boSap2001.HeatingFuel(dt.Rows[i][3].ToString());
					dt.Rows[i][3] = eFuel.ToString();
					// The SAP value is rounded to 2 places in SQL, then truncated by the int cast,
					// so 54.67 is passed as 54.
					dt.Rows[i][4] = boSap2001.SAP2001Relationships(eFuel, (int)ConvertAdapter.ToDouble(dt.Rows[i][2])).ToString();
				}

				Aspose.Words.License license = new Aspose.Words.License();
				license.SetLicense(Utilities.AsposeLicense);
				// ExecuteWithRegions matches a template region by the DataTable's name, so the
				// table returned by GetDataTable must carry the name the embedded template's
				// region uses.
				Document doc = new Document(Lifespan.Core.Utilities.GetManifestResource("SAP2001Relationship.docx"));

				doc.MailMerge.ExecuteWithRegions(dt);

				// The file name is the current tick count, which keeps repeated runs from
				// colliding in the Recent folder. The document is saved in Doc format and then
				// opened.
				string strPath = Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.Recent), DateTime.Now.Ticks + ".doc");
				doc.Save(strPath, Aspose.Words.SaveFormat.Doc);

				Lifespan.Core.Utilities.OpenInProgram(strPath);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to produce the requested report at this time.", ex);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}
		#endregion
	}
}
