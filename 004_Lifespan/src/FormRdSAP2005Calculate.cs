/*
 * Finds the RdSAP 2005 surveys inside the current property filter that have no row in the
 * improvement measures table, and calculates them one by one. The Load handler fills the
 * outstanding table of property codes. The Calculate button walks that table, reads each survey
 * through SelectSurvey and passes it to CalculateSurvey, which calls the service and creates or
 * updates the stored measures. The post and synchronise forms call SelectSurvey and
 * CalculateSurvey too. A failure on one property is counted and logged, and the loop goes on with
 * the next.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
	/// <summary>
	/// Calculates the RdSAP 2005 surveys of the current filter that have no results yet (no improvement measures
	/// row): each goes through the calculation service (SAP2005WS) and its results are stored as FormRdSAP2005_Modify
	/// stores them.
	/// </summary>
	public class FormRdSAP2005Calculate : Form
	{
		/// <summary>
		/// Both the single-survey query and the outstanding query are built from this table name as
		/// SQL text, so the brackets are needed for its spaces.
		/// </summary>
		private const string DataReducedTable = "[983 RdSAP2005-Surveys - Energy Survey - Data Reduced]";
		private Label labelStatus;
		private ProgressBar progressBar;
		private Button buttonOk;
		private Button buttonClose;
		/// <summary>
		/// Holds the property codes still to be calculated. It is filled on Load and walked by the
		/// Calculate button, and it is an empty table when no filter is set.
		/// </summary>
		private DataTable outstanding;

		public FormRdSAP2005Calculate()
		{
			InitializeComponent();
		}

		/// <summary>Reads one survey, or null when the property has none.</summary>
		internal static SAP2005.SAP2005DataReduced SelectSurvey(int PropertyCode)
		{
			DataTable table = Utilities.CreateSqlServer().GetDataTable("select * from " + DataReducedTable + " where [PropertyCode] = @PropertyCode", new SqlParameter("@PropertyCode", PropertyCode));
			return table.Rows.Count == 0 ? null : SAP2005.SAP2005DataReduced_Return(table.Rows[0]);
		}

		/// <summary>
		/// Calculates one survey through the service and stores its improvement measures (created or updated).
		/// False when the service returns nothing.
		/// </summary>
		internal static bool CalculateSurvey(SAP2005.SAP2005DataReduced survey)
		{
			SAP2005WS ws = new SAP2005WS();
			// The service result is stored on the service object and then checked. A null result
			// means the service gave nothing back, and nothing is written.
			ws.SAP2005ImprovementsWS = ws.RdSAP2005_Improvement(survey);
			if (ws.SAP2005ImprovementsWS == null)
				return false;
			ws.SAP2005ImprovementsWS.PropertyCode = survey.PropertyCode;
			SAP2005ImprovementMeasures measures = new SAP2005ImprovementMeasures();
			// A null read means the property has no measures row yet, so one is created. Otherwise
			// the existing row is overwritten with the new results.
			if (measures.SelectSAP2005Improvements(survey.PropertyCode) == null)
				measures.CreateSAP2005Improvements(ws.SAP2005ImprovementsWS);
			else
				measures.UpdateSAP2005Improvements(ws.SAP2005ImprovementsWS);
			return true;
		}

		private void FormRdSAP2005Calculate_Load(object sender, EventArgs e)
		{
			// With no address filter the count shown is zero and the Calculate button stays
			// disabled.
			if (Utilities.PropertyFilter.AddressItemArray == null)
				outstanding = new DataTable();
			else
				outstanding = Utilities.CreateSqlServer().GetDataTable("select [PropertyCode] from " + DataReducedTable + " where [PropertyCode] in " + Utilities.GetPropertyCodeInCriteria(Utilities.paApply.paApplyAll)
					+ " and [PropertyCode] not in (select [PropertyCode] from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures])");
			labelStatus.Text = outstanding.Rows.Count + " survey(s) within the current filter have not been calculated.";
			buttonOk.Enabled = outstanding.Rows.Count > 0;
		}

		private void buttonOk_Click(object sender, EventArgs e)
		{
			int intDone = 0, intFailed = 0;
			buttonOk.Enabled = false;
			// The maximum equals the row count, so each row, whether done or failed, moves the bar
			// by exactly one step.
			progressBar.Maximum = outstanding.Rows.Count;
			Cursor = Cursors.WaitCursor;
			foreach (DataRow row in outstanding.Rows)
			{
				int intPropertyCode = Convert.ToInt32(row["PropertyCode"]);
				try
				{
					SAP2005.SAP2005DataReduced survey = SelectSurvey(intPropertyCode);
					if (survey != null && CalculateSurvey(survey))
						intDone++;
					else
						intFailed++;
				}
				catch (Exception ex)
				{
					intFailed++;
					using (LogFile log = new LogFile("FormRdSAP2005Calculate"))
						log.WriteExceptionToLog(intPropertyCode + ": " + ex);
				}
				progressBar.Value++;
				labelStatus.Text = "Calculated " + intDone + ", failed " + intFailed + " of " + outstanding.Rows.Count;
				// The service calls run on the UI thread, so this lets the bar and label repaint
				// between properties.
				Application.DoEvents();
			}
			Cursor = Cursors.Default;
		}

		private void InitializeComponent()
		{
			labelStatus = new Label();
			progressBar = new ProgressBar();
			buttonOk = new Button();
			buttonClose = new Button();
			SuspendLayout();
			labelStatus.Location = new Point(12, 12);
			labelStatus.Size = new Size(360, 32);
			progressBar.Location = new Point(12, 50);
			progressBar.Size = new Size(360, 20);
			buttonOk.Text = "Calculate";
			buttonOk.Location = new Point(216, 82);
			buttonOk.Click += new EventHandler(buttonOk_Click);
			buttonClose.Text = "Close";
			buttonClose.Location = new Point(297, 82);
			buttonClose.DialogResult = DialogResult.Cancel;
			CancelButton = buttonClose;
			ClientSize = new Size(384, 116);
			Controls.AddRange(new Control[] { labelStatus, progressBar, buttonOk, buttonClose });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			Text = "Calculate Outstanding RdSAP2005 Surveys";
			Load += new EventHandler(FormRdSAP2005Calculate_Load);
			ResumeLayout(false);
		}
	}
}
