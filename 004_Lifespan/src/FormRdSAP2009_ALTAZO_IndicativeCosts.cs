/*
 * Edits the per-measure improvement costs in the ALTAZO_IndicativeCosts table for the measures
 * lettered A to V. On load it copies each stored cost and unit of measure into the grid. It then
 * fills a read-only column with the default cost text from SAP2009Outputs and tints any entered
 * cost that equals the low end of its default range. OK builds one SET list from every row, with
 * costs passed through SqlNumber and units through sqlText, adds today's date, writes it with a
 * single update and closes. Cancel closes without saving, and F1 and the title-bar help button
 * open the same help topic.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Globalization;
using System.Windows.Forms;

namespace Lifespan
{
	public class FormRdSAP2009_ALTAZO_IndicativeCosts : System.Windows.Forms.Form
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>

		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Grid of 9 columns by 28 rows that holds every control below. Each measure row holds its
		/// letter in column 0, its description in 1, its default cost in 2, the entered cost in 6
		/// and its unit in 8.
		/// </summary>
		private System.Windows.Forms.TableLayoutPanel tlpMain;
		internal System.Windows.Forms.Button btnClose;
		internal System.Windows.Forms.Button btnOK;
		/// <summary>
		/// Each measure A to V has its own set of controls named by letter: _Letter, _Measure,
		/// _IndicativeCost, _UOM and _DefaultCost. Form_Load, CompareCosts and btnOK_Click reach
		/// them only through these names, so a new measure needs a line in all three.
		/// </summary>
		private System.Windows.Forms.Label A_Letter;
		private System.Windows.Forms.Label A_Measure;
		private System.Windows.Forms.Label B_Letter;
		private System.Windows.Forms.Label C_Letter;
		private System.Windows.Forms.Label D_Letter;
		private System.Windows.Forms.Label E_Letter;
		internal System.Windows.Forms.Label lblImprovementMeasures;
		internal System.Windows.Forms.Label lblIndicativeCost;
		internal System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label F_Letter;
		private System.Windows.Forms.Label G_Letter;
		private System.Windows.Forms.Label H_Letter;
		internal System.Windows.Forms.Label lblLowCostMeasures;
		internal System.Windows.Forms.Label label2;
		internal System.Windows.Forms.Label lblHigherCostMeasures;
		internal System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label I_Letter;
		private System.Windows.Forms.Label J_Letter;
		private System.Windows.Forms.Label K_Letter;
		private System.Windows.Forms.Label L_Letter;
		private System.Windows.Forms.Label M_Letter;
		internal System.Windows.Forms.Label label5;
		internal System.Windows.Forms.Label lblFurtherCostMeasures;
		private System.Windows.Forms.Label N_Letter;
		private System.Windows.Forms.Label O_Letter;
		private System.Windows.Forms.Label P_Letter;
		private System.Windows.Forms.Label Q_Letter;
		private System.Windows.Forms.Label R_Letter;
		private System.Windows.Forms.Label S_Letter;
		private System.Windows.Forms.Label T_Letter;
		private System.Windows.Forms.Label U_Letter;
		private System.Windows.Forms.Label V_Letter;
		private DottedLine dottedLine65;
		private System.Windows.Forms.Label B_Measure;
		private System.Windows.Forms.Label C_Measure;
		private System.Windows.Forms.Label D_Measure;
		private System.Windows.Forms.Label E_Measure;
		private System.Windows.Forms.Label F_Measure;
		private System.Windows.Forms.Label G_Measure;
		private System.Windows.Forms.Label H_Measure;
		private System.Windows.Forms.Label I_Measure;
		private System.Windows.Forms.Label J_Measure;
		private System.Windows.Forms.Label K_Measure;
		private System.Windows.Forms.Label L_Measure;
		private System.Windows.Forms.Label M_Measure;
		private System.Windows.Forms.Label N_Measure;
		private System.Windows.Forms.Label O_Measure;
		private System.Windows.Forms.Label P_Measure;
		private System.Windows.Forms.Label Q_Measure;
		private System.Windows.Forms.Label R_Measure;
		private System.Windows.Forms.Label S_Measure;
		private System.Windows.Forms.Label T_Measure;
		private System.Windows.Forms.Label U_Measure;
		private System.Windows.Forms.Label V_Measure;
		private System.Windows.Forms.TextBox A_IndicativeCost;
		private System.Windows.Forms.TextBox B_IndicativeCost;
		private System.Windows.Forms.TextBox C_IndicativeCost;
		private System.Windows.Forms.TextBox D_IndicativeCost;
		private System.Windows.Forms.TextBox E_IndicativeCost;
		private System.Windows.Forms.TextBox F_IndicativeCost;
		private System.Windows.Forms.TextBox G_IndicativeCost;
		private System.Windows.Forms.TextBox H_IndicativeCost;
		private System.Windows.Forms.TextBox I_IndicativeCost;
		private System.Windows.Forms.TextBox J_IndicativeCost;
		private System.Windows.Forms.TextBox K_IndicativeCost;
		private System.Windows.Forms.TextBox L_IndicativeCost;
		private System.Windows.Forms.TextBox M_IndicativeCost;
		private System.Windows.Forms.TextBox N_IndicativeCost;
		private System.Windows.Forms.TextBox O_IndicativeCost;
		private System.Windows.Forms.TextBox P_IndicativeCost;
		private System.Windows.Forms.TextBox Q_IndicativeCost;
		private System.Windows.Forms.TextBox R_IndicativeCost;
		private System.Windows.Forms.TextBox S_IndicativeCost;
		private System.Windows.Forms.TextBox T_IndicativeCost;
		private System.Windows.Forms.TextBox U_IndicativeCost;
		private System.Windows.Forms.TextBox V_IndicativeCost;
		/// <summary>
		/// Only A, B, D, E, L, O, P and Q have a ComboBox unit with two choices. Every other
		/// letter's unit is a plain Label that starts as "per dwelling" but is still overwritten
		/// from the database on load and saved back on OK.
		/// </summary>
		internal System.Windows.Forms.ComboBox A_UOM;
		internal System.Windows.Forms.ComboBox B_UOM;
		internal System.Windows.Forms.Label lblUOM;
		internal System.Windows.Forms.ComboBox D_UOM;
		internal System.Windows.Forms.ComboBox Q_UOM;
		internal System.Windows.Forms.ComboBox P_UOM;
		internal System.Windows.Forms.ComboBox O_UOM;
		private System.Windows.Forms.Label C_UOM;
		private System.Windows.Forms.Label H_UOM;
		private System.Windows.Forms.Label G_UOM;
		private System.Windows.Forms.Label F_UOM;
		private System.Windows.Forms.Label V_UOM;
		private System.Windows.Forms.Label U_UOM;
		private System.Windows.Forms.Label T_UOM;
		private System.Windows.Forms.Label S_UOM;
		private System.Windows.Forms.Label R_UOM;
		private System.Windows.Forms.Label N_UOM;
		private System.Windows.Forms.Label M_UOM;
		private System.Windows.Forms.Label K_UOM;
		private System.Windows.Forms.Label J_UOM;
		private System.Windows.Forms.Label I_UOM;
		internal System.Windows.Forms.ComboBox L_UOM;
		internal System.Windows.Forms.ComboBox E_UOM;
		internal System.Windows.Forms.Label lblDefaultCost;
		/// <summary>
		/// Labels that show the default cost text built in Form_Load. The designer values, such as
		/// "11,000 - 20,000" for U, are replaced before the form is shown.
		/// </summary>
		private System.Windows.Forms.Label A_DefaultCost;
		private System.Windows.Forms.Label U_DefaultCost;
		private System.Windows.Forms.Label B_DefaultCost;
		private System.Windows.Forms.Label C_DefaultCost;
		private System.Windows.Forms.Label D_DefaultCost;
		private System.Windows.Forms.Label E_DefaultCost;
		private System.Windows.Forms.Label F_DefaultCost;
		private System.Windows.Forms.Label G_DefaultCost;
		private System.Windows.Forms.Label H_DefaultCost;
		private System.Windows.Forms.Label I_DefaultCost;
		private System.Windows.Forms.Label J_DefaultCost;
		private System.Windows.Forms.Label K_DefaultCost;
		private System.Windows.Forms.Label L_DefaultCost;
		private System.Windows.Forms.Label M_DefaultCost;
		private System.Windows.Forms.Label N_DefaultCost;
		private System.Windows.Forms.Label O_DefaultCost;
		private System.Windows.Forms.Label P_DefaultCost;
		private System.Windows.Forms.Label Q_DefaultCost;
		private System.Windows.Forms.Label R_DefaultCost;
		private System.Windows.Forms.Label S_DefaultCost;
		private System.Windows.Forms.Label T_DefaultCost;
		private System.Windows.Forms.Label V_DefaultCost;
		/// <summary>
		/// label8, label10 and label1 are 1-pixel-wide gray strips spanning the rows of each
		/// measure group, drawn as vertical dividers in column 4.
		/// </summary>
		internal System.Windows.Forms.Label label8;
		internal System.Windows.Forms.Label label1;
		internal System.Windows.Forms.Label label10;

		/// <summary>
		/// InitializeComponent must run first, because the Load handler writes into the controls it
		/// creates.
		/// </summary>
		public FormRdSAP2009_ALTAZO_IndicativeCosts()
		{
			InitializeComponent();
			Load += new EventHandler(Form_Load);
			HelpRequested+=new HelpEventHandler(Form_HelpRequested);

			#region help button click handler
			this.HelpButtonClicked+=new CancelEventHandler(Form_HelpButtonClicked);
			#endregion
		}

		/// <summary>
		/// Runs once when the form is first shown and fills all three value columns. It fills the
		/// stored values first, then the defaults, then the highlights, because CompareCosts needs
		/// both of the first two in place.
		/// </summary>
		void Form_Load(object sender, EventArgs e)
		{
			// The reader is handed to sqlOpenDR by reference, and only a true result means it is
			// positioned on data to read.
			SAP2005SqlInterface oSQL = new SAP2005SqlInterface();
			System.Data.SqlClient.SqlDataReader oDR = null;

			RdSAP2009.SAP2009Outputs oSAP2009Outputs = new RdSAP2009.SAP2009Outputs();

			// A DBNull column becomes an empty string through Convert.ToString, so a missing value
			// leaves its box blank rather than throwing.
			if(oSQL.sqlOpenDR(ref oDR, "ALTAZO_IndicativeCosts"))
			{
				A_IndicativeCost.Text = Convert.ToString(oDR["A_IndicativeCost"]);
				A_UOM.Text = Convert.ToString(oDR["A_UOM"]);
				B_IndicativeCost.Text = Convert.ToString(oDR["B_IndicativeCost"]);
				B_UOM.Text = Convert.ToString(oDR["B_UOM"]);
				C_IndicativeCost.Text = Convert.ToString(oDR["C_IndicativeCost"]);
				C_UOM.Text = Convert.ToString(oDR["C_UOM"]);
				D_IndicativeCost.Text = Convert.ToString(oDR["D_IndicativeCost"]);
				D_UOM.Text = Convert.ToString(oDR["D_UOM"]);
				E_IndicativeCost.Text = Convert.ToString(oDR["E_IndicativeCost"]);
				E_UOM.Text = Convert.ToString(oDR["E_UOM"]);
				F_IndicativeCost.Text = Convert.ToString(oDR["F_IndicativeCost"]);
				F_UOM.Text = Convert.ToString(oDR["F_UOM"]);
				G_IndicativeCost.Text = Convert.ToString(oDR["G_IndicativeCost"]);
				G_UOM.Text = Convert.ToString(oDR["G_UOM"]);
				H_IndicativeCost.Text = Convert.ToString(oDR["H_IndicativeCost"]);
				H_UOM.Text = Convert.ToString(oDR["H_UOM"]);
				I_IndicativeCost.Text = Convert.ToString(oDR["I_IndicativeCost"]);
				I_UOM.Text = Convert.ToString(oDR["I_UOM"]);
				J_IndicativeCost.Text = Convert.ToString(oDR["J_IndicativeCost"]);
				J_UOM.Text = Convert.ToString(oDR["J_UOM"]);
				K_IndicativeCost.Text = Convert.ToString(oDR["K_IndicativeCost"]);
				K_UOM.Text = Convert.ToString(oDR["K_UOM"]);
				L_IndicativeCost.Text = Convert.ToString(oDR["L_IndicativeCost"]);
				L_UOM.Text = Convert.ToString(oDR["L_UOM"]);
				M_IndicativeCost.Text = Convert.ToString(oDR["M_IndicativeCost"]);
				M_UOM.Text = Convert.ToString(oDR["M_UOM"]);
				N_IndicativeCost.Text = Convert.ToString(oDR["N_IndicativeCost"]);
				N_UOM.Text = Convert.ToString(oDR["N_UOM"]);
				O_IndicativeCost.Text = Convert.ToString(oDR["O_IndicativeCost"]);
				O_UOM.Text = Convert.ToString(oDR["O_UOM"]);
				P_IndicativeCost.Text = Convert.ToString(oDR["P_IndicativeCost"]);
				P_UOM.Text = Convert.ToString(oDR["P_UOM"]);
				Q_IndicativeCost.Text = Convert.ToString(oDR["Q_IndicativeCost"]);
				Q_UOM.Text = Convert.ToString(oDR["Q_UOM"]);
				R_IndicativeCost.Text = Convert.ToString(oDR["R_IndicativeCost"]);
				R_UOM.Text = Convert.ToString(oDR["R_UOM"]);
				S_IndicativeCost.Text = Convert.ToString(oDR["S_IndicativeCost"]);
				S_UOM.Text = Convert.ToString(oDR["S_UOM"]);
				T_IndicativeCost.Text = Convert.ToString(oDR["T_IndicativeCost"]);
				T_UOM.Text = Convert.ToString(oDR["T_UOM"]);
				U_IndicativeCost.Text = Convert.ToString(oDR["U_IndicativeCost"]);
				U_UOM.Text = Convert.ToString(oDR["U_UOM"]);
				V_IndicativeCost.Text = Convert.ToString(oDR["V_IndicativeCost"]);
				V_UOM.Text = Convert.ToString(oDR["V_UOM"]);
				
				// The reader is closed only inside the success branch, because on failure there is
				// nothing to close.
				oSQL.sqlCloseDR(ref oDR);
			}

			// Defaults are filled even when the read failed, so the reference column is always
			// populated. Only E and L pass a nonzero argument and get " (per item)" appended to
			// the returned text.
			A_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("A", 0, 0, 0);
			B_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("B", 0, 0, 0);
			C_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("C", 0, 0, 0);
			D_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("D", 0, 0, 0);
			E_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("E", 1, 0, 0)+ " (per item)";
			F_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("F", 0, 0, 0);
			G_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("G", 0, 0, 0);
			H_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("H", 0, 0, 0);
			I_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("I", 0, 0, 0);
			J_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("J", 0, 0, 0);
			K_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("K", 0, 0, 0);
			L_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("L", 0, 0, 1) + " (per item)";
			M_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("M", 0, 0, 0);
			N_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("N", 0, 0, 0);
			O_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("O", 0, 0, 0);
			P_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("P", 0, 0, 0);
			Q_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("Q", 0, 0, 0);
			R_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("R", 0, 0, 0);
			S_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("S", 0, 0, 0);
			T_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("T", 0, 0, 0);
			U_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("U", 0, 0, 0);
			V_DefaultCost.Text = oSAP2009Outputs.GetIndicativeCost("V", 0, 0, 0);

			// Called for each letter after both the stored costs and the default labels are set.
			// Calling it earlier would compare against designer placeholder text.
			CompareCosts(A_DefaultCost.Text, ref A_IndicativeCost);
			CompareCosts(B_DefaultCost.Text, ref B_IndicativeCost);
			CompareCosts(C_DefaultCost.Text, ref C_IndicativeCost);
			CompareCosts(D_DefaultCost.Text, ref D_IndicativeCost);
			CompareCosts(E_DefaultCost.Text, ref E_IndicativeCost);
			CompareCosts(F_DefaultCost.Text, ref F_IndicativeCost);
			CompareCosts(G_DefaultCost.Text, ref G_IndicativeCost);
			CompareCosts(H_DefaultCost.Text, ref H_IndicativeCost);
			CompareCosts(I_DefaultCost.Text, ref I_IndicativeCost);
			CompareCosts(J_DefaultCost.Text, ref J_IndicativeCost);
			CompareCosts(K_DefaultCost.Text, ref K_IndicativeCost);
			CompareCosts(L_DefaultCost.Text, ref L_IndicativeCost);
			CompareCosts(M_DefaultCost.Text, ref M_IndicativeCost);
			CompareCosts(N_DefaultCost.Text, ref N_IndicativeCost);
			CompareCosts(O_DefaultCost.Text, ref O_IndicativeCost);
			CompareCosts(P_DefaultCost.Text, ref P_IndicativeCost);
			CompareCosts(Q_DefaultCost.Text, ref Q_IndicativeCost);
			CompareCosts(R_DefaultCost.Text, ref R_IndicativeCost);
			CompareCosts(S_DefaultCost.Text, ref S_IndicativeCost);
			CompareCosts(T_DefaultCost.Text, ref T_IndicativeCost);
			CompareCosts(U_DefaultCost.Text, ref U_IndicativeCost);
			CompareCosts(V_DefaultCost.Text, ref V_IndicativeCost);
		}

		/// <summary>
		/// Highlights a cost box whose text exactly matches the lower bound of the default range.
		/// It never clears the colour, so it relies on being called once per box, on load.
		/// </summary>
		private void CompareCosts(string strDefaultCost, ref TextBox tbIndicativeCost)
		{
			// Splitting on "-" isolates the lower bound of a range. For "11,000 - 20,000",
			// Costs[0] is "11,000 ". A string with no dash comes back whole as Costs[0].
			char[] Delimiters = "-".ToCharArray();
			string[] Costs = strDefaultCost.Split(Delimiters);
			string strDefaultCostLowerValue = Costs[0];

			// Removes the spaces, pound sign and thousands commas around the number. Tracing
			// "11,000 " gives "11000", which is the form a plain number typed into the box would
			// take.
			strDefaultCostLowerValue = strDefaultCostLowerValue.Replace(" ", "");
			strDefaultCostLowerValue = strDefaultCostLowerValue.Replace("£", "");
			strDefaultCostLowerValue = strDefaultCostLowerValue.Replace(",", "");
			strDefaultCostLowerValue = strDefaultCostLowerValue.Replace("(per item)", "");

			// This is a plain string comparison, not a numeric one. "11000" matches but "11000.00"
			// or "11,000" does not, and an empty box never matches a non-empty default.
			if(tbIndicativeCost.Text == strDefaultCostLowerValue)
			{
				tbIndicativeCost.BackColor = Color.LightYellow;
			}
		}

		#region help button and F1 keypress
		/// <summary>
		/// Both help entry points open the same topic, "UserControlRdSAP2005".
		/// </summary>
		public void Form_HelpButtonClicked(object sender, CancelEventArgs e)
		{
			Lifespan.Core.Utilities.ShowHelp("UserControlRdSAP2005");
		}

		private void Form_HelpRequested(object sender, HelpEventArgs e)
		{
			Lifespan.Core.Utilities.ShowHelp("UserControlRdSAP2005");
		}
		#endregion

		/// <summary>
		/// Closes without writing anything, so edits made since load are discarded.
		/// </summary>
		private void btnClose_Click(object sender, System.EventArgs e)
		{
			Close();
		}

		/// <summary>
		/// Turns user text into a SQL literal. It parses with the current culture and formats with
		/// the invariant culture, so the literal always uses "." as the decimal separator. Example:
		/// under a comma-decimal culture, "1234,5" becomes "1234.5". NumberStyles.Float does not
		/// allow thousands separators or currency signs, so "1,234", "£500" or an empty box give
		/// 0, as the table starts, since FormRdSAP2009_ALTAZO reads each cost back as a number.
		/// </summary>
		private string SqlNumber(string strValue)
		{
			double dValue;
			if(double.TryParse(strValue, NumberStyles.Float, CultureInfo.CurrentCulture, out dValue))
			{
				return dValue.ToString(CultureInfo.InvariantCulture);
			}
			return "0";
		}

		/// <summary>
		/// Saves every row in one update and then closes the form.
		/// </summary>
		private void btnOK_Click(object sender, System.EventArgs e)
		{
			SAP2005SqlInterface oSQL = new SAP2005SqlInterface();

			// The table name is passed separately. strTableUpdates becomes the body of the SET
			// list, such as "DateUpdated = ..., A_IndicativeCost = 120, A_UOM = ...".
			string strTable = "ALTAZO_IndicativeCosts";
			// DateUpdated comes first with no leading comma, so each following term can start with
			// ", ".
			string strTableUpdates = "DateUpdated = " + oSQL.sqlTime(DateTime.Today);

			// Each cost goes through SqlNumber and each unit through sqlText. The cost is
			// therefore always written as an invariant-culture number or 0, and the unit as a text
			// literal built by the SQL helper.
			strTableUpdates += ", A_IndicativeCost = " + SqlNumber(A_IndicativeCost.Text);
			strTableUpdates += ", A_UOM = " + oSQL.sqlText(A_UOM.Text);

			strTableUpdates += ", B_IndicativeCost = " + SqlNumber(B_IndicativeCost.Text);
			strTableUpdates += ", B_UOM = " + oSQL.sqlText(B_UOM.Text);

			strTableUpdates += ", C_IndicativeCost = " + SqlNumber(C_IndicativeCost.Text);
			strTableUpdates += ", C_UOM = " + oSQL.sqlText(C_UOM.Text);

			strTableUpdates += ", D_IndicativeCost = " + SqlNumber(D_IndicativeCost.Text);
			strTableUpdates += ", D_UOM = " + oSQL.sqlText(D_UOM.Text);

			strTableUpdates += ", E_IndicativeCost = " + SqlNumber(E_IndicativeCost.Text);
			strTableUpdates += ", E_UOM = " + oSQL.sqlText(E_UOM.Text);

			strTableUpdates += ", F_IndicativeCost = " + SqlNumber(F_IndicativeCost.Text);
			strTableUpdates += ", F_UOM = " + oSQL.sqlText(F_UOM.Text);

			strTableUpdates += ", G_IndicativeCost = " + SqlNumber(G_IndicativeCost.Text);
			strTableUpdates += ", G_UOM = " + oSQL.sqlText(G_UOM.Text);

			strTableUpdates += ", H_IndicativeCost = " + SqlNumber(H_IndicativeCost.Text);
			strTableUpdates += ", H_UOM = " + oSQL.sqlText(H_UOM.Text);

			strTableUpdates += ", I_IndicativeCost = " + SqlNumber(I_IndicativeCost.Text);
			strTableUpdates += ", I_UOM = " + oSQL.sqlText(I_UOM.Text);

			strTableUpdates += ", J_IndicativeCost = " + SqlNumber(J_IndicativeCost.Text);
			strTableUpdates += ", J_UOM = " + oSQL.sqlText(J_UOM.Text);

			strTableUpdates += ", K_IndicativeCost = " + SqlNumber(K_IndicativeCost.Text);
			strTableUpdates += ", K_UOM = " + oSQL.sqlText(K_UOM.Text);

			strTableUpdates += ", L_IndicativeCost = " + SqlNumber(L_IndicativeCost.Text);
			strTableUpdates += ", L_UOM = " + oSQL.sqlText(L_UOM.Text);

			strTableUpdates += ", M_IndicativeCost = " + SqlNumber(M_IndicativeCost.Text);
			strTableUpdates += ", M_UOM = " + oSQL.sqlText(M_UOM.Text);

			strTableUpdates += ", N_IndicativeCost = " + SqlNumber(N_IndicativeCost.Text);
			strTableUpdates += ", N_UOM = " + oSQL.sqlText(N_UOM.Text);

			strTableUpdates += ", O_IndicativeCost = " + SqlNumber(O_IndicativeCost.Text);
			strTableUpdates += ", O_UOM = " + oSQL.sqlText(O_UOM.Text);

			strTableUpdates += ", P_IndicativeCost = " + SqlNumber(P_IndicativeCost.Text);
			strTableUpdates += ", P_UOM = " + oSQL.sqlText(P_UOM.Text);

			strTableUpdates += ", Q_IndicativeCost = " + SqlNumber(Q_IndicativeCost.Text);
			strTableUpdates += ", Q_UOM = " + oSQL.sqlText(Q_UOM.Text);

			strTableUpdates += ", R_IndicativeCost = " + SqlNumber(R_IndicativeCost.Text);
			strTableUpdates += ", R_UOM = " + oSQL.sqlText(R_UOM.Text);

			strTableUpdates += ", S_IndicativeCost = " + SqlNumber(S_IndicativeCost.Text);
			strTableUpdates += ", S_UOM = " + oSQL.sqlText(S_UOM.Text);

			strTableUpdates += ", T_IndicativeCost = " + SqlNumber(T_IndicativeCost.Text);
			strTableUpdates += ", T_UOM = " + oSQL.sqlText(T_UOM.Text);

			strTableUpdates += ", U_IndicativeCost = " + SqlNumber(U_IndicativeCost.Text);
			strTableUpdates += ", U_UOM = " + oSQL.sqlText(U_UOM.Text);
			
			strTableUpdates += ", V_IndicativeCost = " + SqlNumber(V_IndicativeCost.Text);
			strTableUpdates += ", V_UOM = " + oSQL.sqlText(V_UOM.Text);
			
			// A single call writes all 44 cost and unit columns plus the date. The third argument
			// is passed as an empty string.
			oSQL.sqlUpdate(strTable, strTableUpdates, "");

			// Reached only after sqlUpdate returns. If it throws, the form stays open with the
			// user's edits intact.
			Close();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only disposes components on an explicit Dispose, not from a finalizer. It checks for
			// null because the container may never have been created.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			// Always called so the base Form releases its window handle and child controls,
			// whichever path ran above.
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormRdSAP2009_ALTAZO_IndicativeCosts));
			this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
			this.label1 = new System.Windows.Forms.Label();
			this.label10 = new System.Windows.Forms.Label();
			this.label8 = new System.Windows.Forms.Label();
			this.lblDefaultCost = new System.Windows.Forms.Label();
			this.E_UOM = new System.Windows.Forms.ComboBox();
			this.L_UOM = new System.Windows.Forms.ComboBox();
			this.V_UOM = new System.Windows.Forms.Label();
			this.U_UOM = new System.Windows.Forms.Label();
			this.T_UOM = new System.Windows.Forms.Label();
			this.S_UOM = new System.Windows.Forms.Label();
			this.R_UOM = new System.Windows.Forms.Label();
			this.N_UOM = new System.Windows.Forms.Label();
			this.M_UOM = new System.Windows.Forms.Label();
			this.K_UOM = new System.Windows.Forms.Label();
			this.J_UOM = new System.Windows.Forms.Label();
			this.I_UOM = new System.Windows.Forms.Label();
			this.H_UOM = new System.Windows.Forms.Label();
			this.G_UOM = new System.Windows.Forms.Label();
			this.F_UOM = new System.Windows.Forms.Label();
			this.C_UOM = new System.Windows.Forms.Label();
			this.Q_UOM = new System.Windows.Forms.ComboBox();
			this.P_UOM = new System.Windows.Forms.ComboBox();
			this.O_UOM = new System.Windows.Forms.ComboBox();
			this.D_UOM = new System.Windows.Forms.ComboBox();
			this.lblUOM = new System.Windows.Forms.Label();
			this.B_UOM = new System.Windows.Forms.ComboBox();
			this.A_UOM = new System.Windows.Forms.ComboBox();
			this.V_Measure = new System.Windows.Forms.Label();
			this.U_Measure = new System.Windows.Forms.Label();
			this.T_Measure = new System.Windows.Forms.Label();
			this.S_Measure = new System.Windows.Forms.Label();
			this.R_Measure = new System.Windows.Forms.Label();
			this.Q_Measure = new System.Windows.Forms.Label();
			this.P_Measure = new System.Windows.Forms.Label();
			this.O_Measure = new System.Windows.Forms.Label();
			this.N_Measure = new System.Windows.Forms.Label();
			this.M_Measure = new System.Windows.Forms.Label();
			this.L_Measure = new System.Windows.Forms.Label();
			this.K_Measure = new System.Windows.Forms.Label();
			this.J_Measure = new System.Windows.Forms.Label();
			this.I_Measure = new System.Windows.Forms.Label();
			this.H_Measure = new System.Windows.Forms.Label();
			this.G_Measure = new System.Windows.Forms.Label();
			this.F_Measure = new System.Windows.Forms.Label();
			this.E_Measure = new System.Windows.Forms.Label();
			this.D_Measure = new System.Windows.Forms.Label();
			this.C_Measure = new System.Windows.Forms.Label();
			this.B_Measure = new System.Windows.Forms.Label();
			this.dottedLine65 = new DottedLine();
			this.V_Letter = new System.Windows.Forms.Label();
			this.U_Letter = new System.Windows.Forms.Label();
			this.S_Letter = new System.Windows.Forms.Label();
			this.R_Letter = new System.Windows.Forms.Label();
			this.Q_Letter = new System.Windows.Forms.Label();
			this.P_Letter = new System.Windows.Forms.Label();
			this.O_Letter = new System.Windows.Forms.Label();
			this.N_Letter = new System.Windows.Forms.Label();
			this.lblFurtherCostMeasures = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.lblHigherCostMeasures = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.lblLowCostMeasures = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.lblIndicativeCost = new System.Windows.Forms.Label();
			this.lblImprovementMeasures = new System.Windows.Forms.Label();
			this.A_Measure = new System.Windows.Forms.Label();
			this.A_Letter = new System.Windows.Forms.Label();
			this.B_Letter = new System.Windows.Forms.Label();
			this.C_Letter = new System.Windows.Forms.Label();
			this.D_Letter = new System.Windows.Forms.Label();
			this.E_Letter = new System.Windows.Forms.Label();
			this.F_Letter = new System.Windows.Forms.Label();
			this.G_Letter = new System.Windows.Forms.Label();
			this.H_Letter = new System.Windows.Forms.Label();
			this.I_Letter = new System.Windows.Forms.Label();
			this.J_Letter = new System.Windows.Forms.Label();
			this.K_Letter = new System.Windows.Forms.Label();
			this.L_Letter = new System.Windows.Forms.Label();
			this.M_Letter = new System.Windows.Forms.Label();
			this.T_Letter = new System.Windows.Forms.Label();
			this.A_IndicativeCost = new System.Windows.Forms.TextBox();
			this.B_IndicativeCost = new System.Windows.Forms.TextBox();
			this.C_IndicativeCost = new System.Windows.Forms.TextBox();
			this.D_IndicativeCost = new System.Windows.Forms.TextBox();
			this.E_IndicativeCost = new System.Windows.Forms.TextBox();
			this.F_IndicativeCost = new System.Windows.Forms.TextBox();
			this.G_IndicativeCost = new System.Windows.Forms.TextBox();
			this.H_IndicativeCost = new System.Windows.Forms.TextBox();
			this.I_IndicativeCost = new System.Windows.Forms.TextBox();
			this.J_IndicativeCost = new System.Windows.Forms.TextBox();
			this.K_IndicativeCost = new System.Windows.Forms.TextBox();
			this.L_IndicativeCost = new System.Windows.Forms.TextBox();
			this.M_IndicativeCost = new System.Windows.Forms.TextBox();
			this.N_IndicativeCost = new System.Windows.Forms.TextBox();
			this.O_IndicativeCost = new System.Windows.Forms.TextBox();
			this.P_IndicativeCost = new System.Windows.Forms.TextBox();
			this.Q_IndicativeCost = new System.Windows.Forms.TextBox();
			this.R_IndicativeCost = new System.Windows.Forms.TextBox();
			this.S_IndicativeCost = new System.Windows.Forms.TextBox();
			this.T_IndicativeCost = new System.Windows.Forms.TextBox();
			this.U_IndicativeCost = new System.Windows.Forms.TextBox();
			this.V_IndicativeCost = new System.Windows.Forms.TextBox();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnClose = new System.Windows.Forms.Button();
			this.A_DefaultCost = new System.Windows.Forms.Label();
			this.U_DefaultCost = new System.Windows.Forms.Label();
			this.B_DefaultCost = new System.Windows.Forms.Label();
			this.C_DefaultCost = new System.Windows.Forms.Label();
			this.D_DefaultCost = new System.Windows.Forms.Label();
			this.E_DefaultCost = new System.Windows.Forms.Label();
			this.F_DefaultCost = new System.Windows.Forms.Label();
			this.G_DefaultCost = new System.Windows.Forms.Label();
			this.H_DefaultCost = new System.Windows.Forms.Label();
			this.I_DefaultCost = new System.Windows.Forms.Label();
			this.J_DefaultCost = new System.Windows.Forms.Label();
			this.K_DefaultCost = new System.Windows.Forms.Label();
			this.L_DefaultCost = new System.Windows.Forms.Label();
			this.M_DefaultCost = new System.Windows.Forms.Label();
			this.N_DefaultCost = new System.Windows.Forms.Label();
			this.O_DefaultCost = new System.Windows.Forms.Label();
			this.P_DefaultCost = new System.Windows.Forms.Label();
			this.Q_DefaultCost = new System.Windows.Forms.Label();
			this.R_DefaultCost = new System.Windows.Forms.Label();
			this.S_DefaultCost = new System.Windows.Forms.Label();
			this.T_DefaultCost = new System.Windows.Forms.Label();
			this.V_DefaultCost = new System.Windows.Forms.Label();
			this.tlpMain.SuspendLayout();
			this.SuspendLayout();
			// 
			// tlpMain
			// 
			this.tlpMain.ColumnCount = 9;
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10F));
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 7F));
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10F));
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10F));
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpMain.Controls.Add(this.label1, 4, 17);
			this.tlpMain.Controls.Add(this.label10, 4, 11);
			this.tlpMain.Controls.Add(this.label8, 4, 2);
			this.tlpMain.Controls.Add(this.lblDefaultCost, 2, 0);
			this.tlpMain.Controls.Add(this.E_UOM, 8, 6);
			this.tlpMain.Controls.Add(this.L_UOM, 8, 14);
			this.tlpMain.Controls.Add(this.V_UOM, 8, 25);
			this.tlpMain.Controls.Add(this.U_UOM, 8, 24);
			this.tlpMain.Controls.Add(this.T_UOM, 8, 23);
			this.tlpMain.Controls.Add(this.S_UOM, 8, 22);
			this.tlpMain.Controls.Add(this.R_UOM, 8, 21);
			this.tlpMain.Controls.Add(this.N_UOM, 8, 17);
			this.tlpMain.Controls.Add(this.M_UOM, 8, 15);
			this.tlpMain.Controls.Add(this.K_UOM, 8, 13);
			this.tlpMain.Controls.Add(this.J_UOM, 8, 12);
			this.tlpMain.Controls.Add(this.I_UOM, 8, 11);
			this.tlpMain.Controls.Add(this.H_UOM, 8, 9);
			this.tlpMain.Controls.Add(this.G_UOM, 8, 8);
			this.tlpMain.Controls.Add(this.F_UOM, 8, 7);
			this.tlpMain.Controls.Add(this.C_UOM, 8, 4);
			this.tlpMain.Controls.Add(this.Q_UOM, 8, 20);
			this.tlpMain.Controls.Add(this.P_UOM, 8, 19);
			this.tlpMain.Controls.Add(this.O_UOM, 8, 18);
			this.tlpMain.Controls.Add(this.D_UOM, 8, 5);
			this.tlpMain.Controls.Add(this.lblUOM, 8, 0);
			this.tlpMain.Controls.Add(this.B_UOM, 8, 3);
			this.tlpMain.Controls.Add(this.A_UOM, 8, 2);
			this.tlpMain.Controls.Add(this.V_Measure, 1, 25);
			this.tlpMain.Controls.Add(this.U_Measure, 1, 24);
			this.tlpMain.Controls.Add(this.T_Measure, 1, 23);
			this.tlpMain.Controls.Add(this.S_Measure, 1, 22);
			this.tlpMain.Controls.Add(this.R_Measure, 1, 21);
			this.tlpMain.Controls.Add(this.Q_Measure, 1, 20);
			this.tlpMain.Controls.Add(this.P_Measure, 1, 19);
			this.tlpMain.Controls.Add(this.O_Measure, 1, 18);
			this.tlpMain.Controls.Add(this.N_Measure, 1, 17);
			this.tlpMain.Controls.Add(this.M_Measure, 1, 15);
			this.tlpMain.Controls.Add(this.L_Measure, 1, 14);
			this.tlpMain.Controls.Add(this.K_Measure, 1, 13);
			this.tlpMain.Controls.Add(this.J_Measure, 1, 12);
			this.tlpMain.Controls.Add(this.I_Measure, 1, 11);
			this.tlpMain.Controls.Add(this.H_Measure, 1, 9);
			this.tlpMain.Controls.Add(this.G_Measure, 1, 8);
			this.tlpMain.Controls.Add(this.F_Measure, 1, 7);
			this.tlpMain.Controls.Add(this.E_Measure, 1, 6);
			this.tlpMain.Controls.Add(this.D_Measure, 1, 5);
			this.tlpMain.Controls.Add(this.C_Measure, 1, 4);
			this.tlpMain.Controls.Add(this.B_Measure, 1, 3);
			this.tlpMain.Controls.Add(this.dottedLine65, 0, 26);
			this.tlpMain.Controls.Add(this.V_Letter, 0, 25);
			this.tlpMain.Controls.Add(this.U_Letter, 0, 24);
			this.tlpMain.Controls.Add(this.S_Letter, 0, 22);
			this.tlpMain.Controls.Add(this.R_Letter, 0, 21);
			this.tlpMain.Controls.Add(this.Q_Letter, 0, 20);
			this.tlpMain.Controls.Add(this.P_Letter, 0, 19);
			this.tlpMain.Controls.Add(this.O_Letter, 0, 18);
			this.tlpMain.Controls.Add(this.N_Letter, 0, 17);
			this.tlpMain.Controls.Add(this.lblFurtherCostMeasures, 1, 16);
			this.tlpMain.Controls.Add(this.label5, 0, 16);
			this.tlpMain.Controls.Add(this.label4, 0, 10);
			this.tlpMain.Controls.Add(this.lblHigherCostMeasures, 1, 10);
			this.tlpMain.Controls.Add(this.label2, 0, 1);
			this.tlpMain.Controls.Add(this.lblLowCostMeasures, 1, 1);
			this.tlpMain.Controls.Add(this.label3, 0, 0);
			this.tlpMain.Controls.Add(this.lblIndicativeCost, 6, 0);
			this.tlpMain.Controls.Add(this.lblImprovementMeasures, 1, 0);
			this.tlpMain.Controls.Add(this.A_Measure, 1, 2);
			this.tlpMain.Controls.Add(this.A_Letter, 0, 2);
			this.tlpMain.Controls.Add(this.B_Letter, 0, 3);
			this.tlpMain.Controls.Add(this.C_Letter, 0, 4);
			this.tlpMain.Controls.Add(this.D_Letter, 0, 5);
			this.tlpMain.Controls.Add(this.E_Letter, 0, 6);
			this.tlpMain.Controls.Add(this.F_Letter, 0, 7);
			this.tlpMain.Controls.Add(this.G_Letter, 0, 8);
			this.tlpMain.Controls.Add(this.H_Letter, 0, 9);
			this.tlpMain.Controls.Add(this.I_Letter, 0, 11);
			this.tlpMain.Controls.Add(this.J_Letter, 0, 12);
			this.tlpMain.Controls.Add(this.K_Letter, 0, 13);
			this.tlpMain.Controls.Add(this.L_Letter, 0, 14);
			this.tlpMain.Controls.Add(this.M_Letter, 0, 15);
			this.tlpMain.Controls.Add(this.T_Letter, 0, 23);
			this.tlpMain.Controls.Add(this.A_IndicativeCost, 6, 2);
			this.tlpMain.Controls.Add(this.B_IndicativeCost, 6, 3);
			this.tlpMain.Controls.Add(this.C_IndicativeCost, 6, 4);
			this.tlpMain.Controls.Add(this.D_IndicativeCost, 6, 5);
			this.tlpMain.Controls.Add(this.E_IndicativeCost, 6, 6);
			this.tlpMain.Controls.Add(this.F_IndicativeCost, 6, 7);
			this.tlpMain.Controls.Add(this.G_IndicativeCost, 6, 8);
			this.tlpMain.Controls.Add(this.H_IndicativeCost, 6, 9);
			this.tlpMain.Controls.Add(this.I_IndicativeCost, 6, 11);
			this.tlpMain.Controls.Add(this.J_IndicativeCost, 6, 12);
			this.tlpMain.Controls.Add(this.K_IndicativeCost, 6, 13);
			this.tlpMain.Controls.Add(this.L_IndicativeCost, 6, 14);
			this.tlpMain.Controls.Add(this.M_IndicativeCost, 6, 15);
			this.tlpMain.Controls.Add(this.N_IndicativeCost, 6, 17);
			this.tlpMain.Controls.Add(this.O_IndicativeCost, 6, 18);
			this.tlpMain.Controls.Add(this.P_IndicativeCost, 6, 19);
			this.tlpMain.Controls.Add(this.Q_IndicativeCost, 6, 20);
			this.tlpMain.Controls.Add(this.R_IndicativeCost, 6, 21);
			this.tlpMain.Controls.Add(this.S_IndicativeCost, 6, 22);
			this.tlpMain.Controls.Add(this.T_IndicativeCost, 6, 23);
			this.tlpMain.Controls.Add(this.U_IndicativeCost, 6, 24);
			this.tlpMain.Controls.Add(this.V_IndicativeCost, 6, 25);
			this.tlpMain.Controls.Add(this.btnOK, 6, 27);
			this.tlpMain.Controls.Add(this.btnClose, 8, 27);
			this.tlpMain.Controls.Add(this.A_DefaultCost, 2, 2);
			this.tlpMain.Controls.Add(this.U_DefaultCost, 2, 24);
			this.tlpMain.Controls.Add(this.B_DefaultCost, 2, 3);
			this.tlpMain.Controls.Add(this.C_DefaultCost, 2, 4);
			this.tlpMain.Controls.Add(this.D_DefaultCost, 2, 5);
			this.tlpMain.Controls.Add(this.E_DefaultCost, 2, 6);
			this.tlpMain.Controls.Add(this.F_DefaultCost, 2, 7);
			this.tlpMain.Controls.Add(this.G_DefaultCost, 2, 8);
			this.tlpMain.Controls.Add(this.H_DefaultCost, 2, 9);
			this.tlpMain.Controls.Add(this.I_DefaultCost, 2, 11);
			this.tlpMain.Controls.Add(this.J_DefaultCost, 2, 12);
			this.tlpMain.Controls.Add(this.K_DefaultCost, 2, 13);
			this.tlpMain.Controls.Add(this.L_DefaultCost, 2, 14);
			this.tlpMain.Controls.Add(this.M_DefaultCost, 2, 15);
			this.tlpMain.Controls.Add(this.N_DefaultCost, 2, 17);
			this.tlpMain.Controls.Add(this.O_DefaultCost, 2, 18);
			this.tlpMain.Controls.Add(this.P_DefaultCost, 2, 19);
			this.tlpMain.Controls.Add(this.Q_DefaultCost, 2, 20);
			this.tlpMain.Controls.Add(this.R_DefaultCost, 2, 21);
			this.tlpMain.Controls.Add(this.S_DefaultCost, 2, 22);
			this.tlpMain.Controls.Add(this.T_DefaultCost, 2, 23);
			this.tlpMain.Controls.Add(this.V_DefaultCost, 2, 25);
			this.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tlpMain.Location = new System.Drawing.Point(0, 0);
			this.tlpMain.Name = "tlpMain";
			this.tlpMain.RowCount = 28;
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.Size = new System.Drawing.Size(684, 694);
			this.tlpMain.TabIndex = 0;
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.BackColor = System.Drawing.Color.Gray;
			this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label1.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.label1.Location = new System.Drawing.Point(488, 419);
			this.label1.Name = "label1";
			this.tlpMain.SetRowSpan(this.label1, 9);
			this.label1.Size = new System.Drawing.Size(1, 225);
			this.label1.TabIndex = 626;
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label10
			// 
			this.label10.AutoSize = true;
			this.label10.BackColor = System.Drawing.Color.Gray;
			this.label10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label10.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.label10.Location = new System.Drawing.Point(488, 276);
			this.label10.Name = "label10";
			this.tlpMain.SetRowSpan(this.label10, 5);
			this.label10.Size = new System.Drawing.Size(1, 123);
			this.label10.TabIndex = 625;
			this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label8
			// 
			this.label8.AutoSize = true;
			this.label8.BackColor = System.Drawing.Color.Gray;
			this.label8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label8.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.label8.Location = new System.Drawing.Point(488, 52);
			this.label8.Name = "label8";
			this.tlpMain.SetRowSpan(this.label8, 8);
			this.label8.Size = new System.Drawing.Size(1, 204);
			this.label8.TabIndex = 623;
			this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// lblDefaultCost
			// 
			this.lblDefaultCost.AutoSize = true;
			this.lblDefaultCost.BackColor = System.Drawing.Color.LightSlateGray;
			this.tlpMain.SetColumnSpan(this.lblDefaultCost, 4);
			this.lblDefaultCost.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblDefaultCost.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.lblDefaultCost.ForeColor = System.Drawing.Color.White;
			this.lblDefaultCost.Location = new System.Drawing.Point(374, 0);
			this.lblDefaultCost.Margin = new System.Windows.Forms.Padding(0);
			this.lblDefaultCost.Name = "lblDefaultCost";
			this.lblDefaultCost.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			this.lblDefaultCost.Size = new System.Drawing.Size(128, 32);
			this.lblDefaultCost.TabIndex = 429;
			this.lblDefaultCost.Text = "RdSAP Indicative\nCost (per dwelling)";
			// 
			// E_UOM
			// 
			this.E_UOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.E_UOM.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.E_UOM.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.E_UOM.Items.AddRange(new object[] {
            "per item",
            "per dwelling"});
			this.E_UOM.Location = new System.Drawing.Point(601, 160);
			this.E_UOM.Name = "E_UOM";
			this.E_UOM.Size = new System.Drawing.Size(80, 21);
			this.E_UOM.TabIndex = 428;
			// 
			// L_UOM
			// 
			this.L_UOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.L_UOM.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.L_UOM.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.L_UOM.Items.AddRange(new object[] {
            "per item",
            "per dwelling"});
			this.L_UOM.Location = new System.Drawing.Point(601, 351);
			this.L_UOM.Name = "L_UOM";
			this.L_UOM.Size = new System.Drawing.Size(80, 21);
			this.L_UOM.TabIndex = 427;
			// 
			// V_UOM
			// 
			this.V_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.V_UOM.AutoSize = true;
			this.V_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.V_UOM.Location = new System.Drawing.Point(601, 621);
			this.V_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.V_UOM.Name = "V_UOM";
			this.V_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.V_UOM.Size = new System.Drawing.Size(63, 21);
			this.V_UOM.TabIndex = 426;
			this.V_UOM.Text = "per dwelling";
			// 
			// U_UOM
			// 
			this.U_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.U_UOM.AutoSize = true;
			this.U_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.U_UOM.Location = new System.Drawing.Point(601, 597);
			this.U_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.U_UOM.Name = "U_UOM";
			this.U_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.U_UOM.Size = new System.Drawing.Size(63, 21);
			this.U_UOM.TabIndex = 425;
			this.U_UOM.Text = "per dwelling";
			// 
			// T_UOM
			// 
			this.T_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.T_UOM.AutoSize = true;
			this.T_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.T_UOM.Location = new System.Drawing.Point(601, 573);
			this.T_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.T_UOM.Name = "T_UOM";
			this.T_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.T_UOM.Size = new System.Drawing.Size(63, 21);
			this.T_UOM.TabIndex = 424;
			this.T_UOM.Text = "per dwelling";
			// 
			// S_UOM
			// 
			this.S_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.S_UOM.AutoSize = true;
			this.S_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.S_UOM.Location = new System.Drawing.Point(601, 549);
			this.S_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.S_UOM.Name = "S_UOM";
			this.S_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.S_UOM.Size = new System.Drawing.Size(63, 21);
			this.S_UOM.TabIndex = 423;
			this.S_UOM.Text = "per dwelling";
			// 
			// R_UOM
			// 
			this.R_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R_UOM.AutoSize = true;
			this.R_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.R_UOM.Location = new System.Drawing.Point(601, 525);
			this.R_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.R_UOM.Name = "R_UOM";
			this.R_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.R_UOM.Size = new System.Drawing.Size(63, 21);
			this.R_UOM.TabIndex = 422;
			this.R_UOM.Text = "per dwelling";
			// 
			// N_UOM
			// 
			this.N_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.N_UOM.AutoSize = true;
			this.N_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.N_UOM.Location = new System.Drawing.Point(601, 420);
			this.N_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.N_UOM.Name = "N_UOM";
			this.N_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.N_UOM.Size = new System.Drawing.Size(63, 21);
			this.N_UOM.TabIndex = 421;
			this.N_UOM.Text = "per dwelling";
			// 
			// M_UOM
			// 
			this.M_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.M_UOM.AutoSize = true;
			this.M_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.M_UOM.Location = new System.Drawing.Point(601, 376);
			this.M_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.M_UOM.Name = "M_UOM";
			this.M_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.M_UOM.Size = new System.Drawing.Size(63, 21);
			this.M_UOM.TabIndex = 420;
			this.M_UOM.Text = "per dwelling";
			// 
			// K_UOM
			// 
			this.K_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.K_UOM.AutoSize = true;
			this.K_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.K_UOM.Location = new System.Drawing.Point(601, 325);
			this.K_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.K_UOM.Name = "K_UOM";
			this.K_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.K_UOM.Size = new System.Drawing.Size(63, 21);
			this.K_UOM.TabIndex = 419;
			this.K_UOM.Text = "per dwelling";
			// 
			// J_UOM
			// 
			this.J_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.J_UOM.AutoSize = true;
			this.J_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.J_UOM.Location = new System.Drawing.Point(601, 301);
			this.J_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.J_UOM.Name = "J_UOM";
			this.J_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.J_UOM.Size = new System.Drawing.Size(63, 21);
			this.J_UOM.TabIndex = 418;
			this.J_UOM.Text = "per dwelling";
			// 
			// I_UOM
			// 
			this.I_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.I_UOM.AutoSize = true;
			this.I_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.I_UOM.Location = new System.Drawing.Point(601, 277);
			this.I_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.I_UOM.Name = "I_UOM";
			this.I_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.I_UOM.Size = new System.Drawing.Size(63, 21);
			this.I_UOM.TabIndex = 417;
			this.I_UOM.Text = "per dwelling";
			// 
			// H_UOM
			// 
			this.H_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.H_UOM.AutoSize = true;
			this.H_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.H_UOM.Location = new System.Drawing.Point(601, 233);
			this.H_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.H_UOM.Name = "H_UOM";
			this.H_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.H_UOM.Size = new System.Drawing.Size(63, 21);
			this.H_UOM.TabIndex = 416;
			this.H_UOM.Text = "per dwelling";
			// 
			// G_UOM
			// 
			this.G_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.G_UOM.AutoSize = true;
			this.G_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.G_UOM.Location = new System.Drawing.Point(601, 209);
			this.G_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.G_UOM.Name = "G_UOM";
			this.G_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.G_UOM.Size = new System.Drawing.Size(63, 21);
			this.G_UOM.TabIndex = 415;
			this.G_UOM.Text = "per dwelling";
			// 
			// F_UOM
			// 
			this.F_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.F_UOM.AutoSize = true;
			this.F_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.F_UOM.Location = new System.Drawing.Point(601, 185);
			this.F_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.F_UOM.Name = "F_UOM";
			this.F_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.F_UOM.Size = new System.Drawing.Size(63, 21);
			this.F_UOM.TabIndex = 414;
			this.F_UOM.Text = "per dwelling";
			// 
			// C_UOM
			// 
			this.C_UOM.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.C_UOM.AutoSize = true;
			this.C_UOM.ForeColor = System.Drawing.SystemColors.ControlText;
			this.C_UOM.Location = new System.Drawing.Point(601, 107);
			this.C_UOM.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.C_UOM.Name = "C_UOM";
			this.C_UOM.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.C_UOM.Size = new System.Drawing.Size(63, 21);
			this.C_UOM.TabIndex = 413;
			this.C_UOM.Text = "per dwelling";
			// 
			// Q_UOM
			// 
			this.Q_UOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.Q_UOM.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.Q_UOM.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.Q_UOM.Items.AddRange(new object[] {
            "per m2",
            "per dwelling"});
			this.Q_UOM.Location = new System.Drawing.Point(601, 500);
			this.Q_UOM.Name = "Q_UOM";
			this.Q_UOM.Size = new System.Drawing.Size(80, 21);
			this.Q_UOM.TabIndex = 412;
			// 
			// P_UOM
			// 
			this.P_UOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.P_UOM.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.P_UOM.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.P_UOM.Items.AddRange(new object[] {
            "per m2",
            "per dwelling"});
			this.P_UOM.Location = new System.Drawing.Point(601, 473);
			this.P_UOM.Name = "P_UOM";
			this.P_UOM.Size = new System.Drawing.Size(80, 21);
			this.P_UOM.TabIndex = 411;
			// 
			// O_UOM
			// 
			this.O_UOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.O_UOM.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.O_UOM.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.O_UOM.Items.AddRange(new object[] {
            "per m2",
            "per dwelling"});
			this.O_UOM.Location = new System.Drawing.Point(601, 446);
			this.O_UOM.Name = "O_UOM";
			this.O_UOM.Size = new System.Drawing.Size(80, 21);
			this.O_UOM.TabIndex = 410;
			// 
			// D_UOM
			// 
			this.D_UOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.D_UOM.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.D_UOM.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.D_UOM.Items.AddRange(new object[] {
            "per m2",
            "per dwelling"});
			this.D_UOM.Location = new System.Drawing.Point(601, 133);
			this.D_UOM.Name = "D_UOM";
			this.D_UOM.Size = new System.Drawing.Size(80, 21);
			this.D_UOM.TabIndex = 409;
			// 
			// lblUOM
			// 
			this.lblUOM.AutoSize = true;
			this.lblUOM.BackColor = System.Drawing.Color.LightSlateGray;
			this.lblUOM.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblUOM.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.lblUOM.ForeColor = System.Drawing.Color.White;
			this.lblUOM.Location = new System.Drawing.Point(598, 0);
			this.lblUOM.Margin = new System.Windows.Forms.Padding(0);
			this.lblUOM.Name = "lblUOM";
			this.lblUOM.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			this.lblUOM.Size = new System.Drawing.Size(86, 32);
			this.lblUOM.TabIndex = 408;
			this.lblUOM.Text = "Unit of\nMeasure";
			// 
			// B_UOM
			// 
			this.B_UOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.B_UOM.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.B_UOM.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.B_UOM.Items.AddRange(new object[] {
            "per m2",
            "per dwelling"});
			this.B_UOM.Location = new System.Drawing.Point(601, 82);
			this.B_UOM.Name = "B_UOM";
			this.B_UOM.Size = new System.Drawing.Size(80, 21);
			this.B_UOM.TabIndex = 407;
			// 
			// A_UOM
			// 
			this.A_UOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.A_UOM.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.A_UOM.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.A_UOM.Items.AddRange(new object[] {
            "per m2",
            "per dwelling"});
			this.A_UOM.Location = new System.Drawing.Point(601, 55);
			this.A_UOM.Name = "A_UOM";
			this.A_UOM.Size = new System.Drawing.Size(80, 21);
			this.A_UOM.TabIndex = 406;
			// 
			// V_Measure
			// 
			this.V_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.V_Measure.AutoSize = true;
			this.V_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.V_Measure.Location = new System.Drawing.Point(20, 621);
			this.V_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.V_Measure.Name = "V_Measure";
			this.V_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.V_Measure.Size = new System.Drawing.Size(71, 21);
			this.V_Measure.TabIndex = 375;
			this.V_Measure.Text = "Wind Turbine";
			// 
			// U_Measure
			// 
			this.U_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.U_Measure.AutoSize = true;
			this.U_Measure.Location = new System.Drawing.Point(20, 597);
			this.U_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.U_Measure.Name = "U_Measure";
			this.U_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.U_Measure.Size = new System.Drawing.Size(175, 21);
			this.U_Measure.TabIndex = 374;
			this.U_Measure.Text = "Solar Photovoltaic Panels, 2.5 kWp";
			// 
			// T_Measure
			// 
			this.T_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.T_Measure.AutoSize = true;
			this.T_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.T_Measure.Location = new System.Drawing.Point(20, 573);
			this.T_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.T_Measure.Name = "T_Measure";
			this.T_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.T_Measure.Size = new System.Drawing.Size(235, 21);
			this.T_Measure.TabIndex = 373;
			this.T_Measure.Text = "Replace Heating with Band A Condensing Boiler";
			// 
			// S_Measure
			// 
			this.S_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.S_Measure.AutoSize = true;
			this.S_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.S_Measure.Location = new System.Drawing.Point(20, 549);
			this.S_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.S_Measure.Name = "S_Measure";
			this.S_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.S_Measure.Size = new System.Drawing.Size(310, 21);
			this.S_Measure.TabIndex = 372;
			this.S_Measure.Text = "Replace Gas Room Heaters with Band A Gas Condensing Boiler";
			// 
			// R_Measure
			// 
			this.R_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R_Measure.AutoSize = true;
			this.R_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.R_Measure.Location = new System.Drawing.Point(20, 525);
			this.R_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.R_Measure.Name = "R_Measure";
			this.R_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.R_Measure.Size = new System.Drawing.Size(293, 21);
			this.R_Measure.TabIndex = 371;
			this.R_Measure.Text = "Replace Oil Warm Air Unit with Band A Oil Condensing Boiler";
			// 
			// Q_Measure
			// 
			this.Q_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.Q_Measure.AutoSize = true;
			this.Q_Measure.Location = new System.Drawing.Point(20, 500);
			this.Q_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.Q_Measure.Name = "Q_Measure";
			this.Q_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.Q_Measure.Size = new System.Drawing.Size(220, 21);
			this.Q_Measure.TabIndex = 370;
			this.Q_Measure.Text = "Add 50mm Internal or External Wall Insulation";
			// 
			// P_Measure
			// 
			this.P_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.P_Measure.AutoSize = true;
			this.P_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.P_Measure.Location = new System.Drawing.Point(20, 473);
			this.P_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.P_Measure.Name = "P_Measure";
			this.P_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.P_Measure.Size = new System.Drawing.Size(223, 21);
			this.P_Measure.TabIndex = 369;
			this.P_Measure.Text = "Secondary Glazing to Single Glazed Windows";
			// 
			// O_Measure
			// 
			this.O_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.O_Measure.AutoSize = true;
			this.O_Measure.Location = new System.Drawing.Point(20, 446);
			this.O_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.O_Measure.Name = "O_Measure";
			this.O_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.O_Measure.Size = new System.Drawing.Size(292, 21);
			this.O_Measure.TabIndex = 368;
			this.O_Measure.Text = "Replace Single Glazed Windows with Low-E Double Glazing";
			// 
			// N_Measure
			// 
			this.N_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.N_Measure.AutoSize = true;
			this.N_Measure.Location = new System.Drawing.Point(20, 420);
			this.N_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.N_Measure.Name = "N_Measure";
			this.N_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.N_Measure.Size = new System.Drawing.Size(103, 21);
			this.N_Measure.TabIndex = 367;
			this.N_Measure.Text = "Solar Water Heating";
			// 
			// M_Measure
			// 
			this.M_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.M_Measure.AutoSize = true;
			this.M_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.M_Measure.Location = new System.Drawing.Point(20, 376);
			this.M_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.M_Measure.Name = "M_Measure";
			this.M_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.M_Measure.Size = new System.Drawing.Size(138, 21);
			this.M_Measure.TabIndex = 366;
			this.M_Measure.Text = "Replacement Warm Air Unit";
			// 
			// L_Measure
			// 
			this.L_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.L_Measure.AutoSize = true;
			this.L_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.L_Measure.Location = new System.Drawing.Point(20, 351);
			this.L_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.L_Measure.Name = "L_Measure";
			this.L_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.L_Measure.Size = new System.Drawing.Size(213, 21);
			this.L_Measure.TabIndex = 365;
			this.L_Measure.Text = "Replacement Fan Assisted Storage Heaters";
			// 
			// K_Measure
			// 
			this.K_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.K_Measure.AutoSize = true;
			this.K_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.K_Measure.Location = new System.Drawing.Point(20, 325);
			this.K_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.K_Measure.Name = "K_Measure";
			this.K_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.K_Measure.Size = new System.Drawing.Size(282, 21);
			this.K_Measure.TabIndex = 364;
			this.K_Measure.Text = "Replace Solid Fuel Heating with Biomass Stove with Boiler";
			// 
			// J_Measure
			// 
			this.J_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.J_Measure.AutoSize = true;
			this.J_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.J_Measure.Location = new System.Drawing.Point(20, 301);
			this.J_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.J_Measure.Name = "J_Measure";
			this.J_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.J_Measure.Size = new System.Drawing.Size(218, 21);
			this.J_Measure.TabIndex = 363;
			this.J_Measure.Text = "Replace Solid Fuel Boiler with Biomass Boiler";
			// 
			// I_Measure
			// 
			this.I_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.I_Measure.AutoSize = true;
			this.I_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.I_Measure.Location = new System.Drawing.Point(20, 277);
			this.I_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.I_Measure.Name = "I_Measure";
			this.I_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.I_Measure.Size = new System.Drawing.Size(224, 21);
			this.I_Measure.TabIndex = 362;
			this.I_Measure.Text = "Replace Boiler with Band A Condensing Boiler";
			// 
			// H_Measure
			// 
			this.H_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.H_Measure.AutoSize = true;
			this.H_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.H_Measure.Location = new System.Drawing.Point(20, 233);
			this.H_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.H_Measure.Name = "H_Measure";
			this.H_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.H_Measure.Size = new System.Drawing.Size(233, 21);
			this.H_Measure.TabIndex = 361;
			this.H_Measure.Text = "Upgrade Heating Controls (for Warm Air System)";
			// 
			// G_Measure
			// 
			this.G_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.G_Measure.AutoSize = true;
			this.G_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.G_Measure.Location = new System.Drawing.Point(20, 209);
			this.G_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.G_Measure.Name = "G_Measure";
			this.G_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.G_Measure.Size = new System.Drawing.Size(210, 21);
			this.G_Measure.TabIndex = 360;
			this.G_Measure.Text = "Upgrade Heating Controls (for Wet System)";
			// 
			// F_Measure
			// 
			this.F_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.F_Measure.AutoSize = true;
			this.F_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.F_Measure.Location = new System.Drawing.Point(20, 185);
			this.F_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.F_Measure.Name = "F_Measure";
			this.F_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.F_Measure.Size = new System.Drawing.Size(182, 21);
			this.F_Measure.TabIndex = 359;
			this.F_Measure.Text = "Install Hot Water Cylinder Thermostat";
			// 
			// E_Measure
			// 
			this.E_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.E_Measure.AutoSize = true;
			this.E_Measure.Location = new System.Drawing.Point(20, 160);
			this.E_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.E_Measure.Name = "E_Measure";
			this.E_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.E_Measure.Size = new System.Drawing.Size(195, 21);
			this.E_Measure.TabIndex = 358;
			this.E_Measure.Text = "Low Energy Lighting for all Fixed Outlets";
			// 
			// D_Measure
			// 
			this.D_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.D_Measure.AutoSize = true;
			this.D_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.D_Measure.Location = new System.Drawing.Point(20, 133);
			this.D_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.D_Measure.Name = "D_Measure";
			this.D_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.D_Measure.Size = new System.Drawing.Size(184, 21);
			this.D_Measure.TabIndex = 357;
			this.D_Measure.Text = "Draughtproof Single Glazed Windows";
			// 
			// C_Measure
			// 
			this.C_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.C_Measure.AutoSize = true;
			this.C_Measure.Location = new System.Drawing.Point(20, 107);
			this.C_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.C_Measure.Name = "C_Measure";
			this.C_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.C_Measure.Size = new System.Drawing.Size(220, 21);
			this.C_Measure.TabIndex = 356;
			this.C_Measure.Text = "Install/Increase Hot Water Cylinder Insulation";
			// 
			// B_Measure
			// 
			this.B_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.B_Measure.AutoSize = true;
			this.B_Measure.ForeColor = System.Drawing.SystemColors.ControlText;
			this.B_Measure.Location = new System.Drawing.Point(20, 82);
			this.B_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.B_Measure.Name = "B_Measure";
			this.B_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.B_Measure.Size = new System.Drawing.Size(138, 21);
			this.B_Measure.TabIndex = 355;
			this.B_Measure.Text = "Install Cavity Wall Insulation";
			// 
			// dottedLine65
			// 
			this.dottedLine65.BackColor = System.Drawing.Color.Transparent;
			this.tlpMain.SetColumnSpan(this.dottedLine65, 9);
			this.dottedLine65.Dock = System.Windows.Forms.DockStyle.Fill;
			this.dottedLine65.LineColour = System.Drawing.Color.Gray;
			this.dottedLine65.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid;
			this.dottedLine65.LineThickness = 1F;
			this.dottedLine65.Location = new System.Drawing.Point(3, 647);
			this.dottedLine65.Name = "dottedLine65";
			this.dottedLine65.Size = new System.Drawing.Size(678, 10);
			this.dottedLine65.TabIndex = 354;
			// 
			// V_Letter
			// 
			this.V_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.V_Letter.AutoSize = true;
			this.V_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.V_Letter.Location = new System.Drawing.Point(3, 625);
			this.V_Letter.Name = "V_Letter";
			this.V_Letter.Size = new System.Drawing.Size(14, 13);
			this.V_Letter.TabIndex = 353;
			this.V_Letter.Text = "V";
			// 
			// U_Letter
			// 
			this.U_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.U_Letter.AutoSize = true;
			this.U_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.U_Letter.Location = new System.Drawing.Point(3, 601);
			this.U_Letter.Name = "U_Letter";
			this.U_Letter.Size = new System.Drawing.Size(14, 13);
			this.U_Letter.TabIndex = 351;
			this.U_Letter.Text = "U";
			// 
			// S_Letter
			// 
			this.S_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.S_Letter.AutoSize = true;
			this.S_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.S_Letter.Location = new System.Drawing.Point(3, 553);
			this.S_Letter.Name = "S_Letter";
			this.S_Letter.Size = new System.Drawing.Size(14, 13);
			this.S_Letter.TabIndex = 347;
			this.S_Letter.Text = "S";
			// 
			// R_Letter
			// 
			this.R_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R_Letter.AutoSize = true;
			this.R_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.R_Letter.Location = new System.Drawing.Point(3, 529);
			this.R_Letter.Name = "R_Letter";
			this.R_Letter.Size = new System.Drawing.Size(14, 13);
			this.R_Letter.TabIndex = 345;
			this.R_Letter.Text = "R";
			// 
			// Q_Letter
			// 
			this.Q_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.Q_Letter.AutoSize = true;
			this.Q_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.Q_Letter.Location = new System.Drawing.Point(3, 504);
			this.Q_Letter.Name = "Q_Letter";
			this.Q_Letter.Size = new System.Drawing.Size(14, 13);
			this.Q_Letter.TabIndex = 343;
			this.Q_Letter.Text = "Q";
			// 
			// P_Letter
			// 
			this.P_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.P_Letter.AutoSize = true;
			this.P_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.P_Letter.Location = new System.Drawing.Point(3, 477);
			this.P_Letter.Name = "P_Letter";
			this.P_Letter.Size = new System.Drawing.Size(14, 13);
			this.P_Letter.TabIndex = 341;
			this.P_Letter.Text = "P";
			// 
			// O_Letter
			// 
			this.O_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.O_Letter.AutoSize = true;
			this.O_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.O_Letter.Location = new System.Drawing.Point(3, 450);
			this.O_Letter.Name = "O_Letter";
			this.O_Letter.Size = new System.Drawing.Size(14, 13);
			this.O_Letter.TabIndex = 339;
			this.O_Letter.Text = "O";
			// 
			// N_Letter
			// 
			this.N_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.N_Letter.AutoSize = true;
			this.N_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.N_Letter.Location = new System.Drawing.Point(3, 424);
			this.N_Letter.Name = "N_Letter";
			this.N_Letter.Size = new System.Drawing.Size(14, 13);
			this.N_Letter.TabIndex = 337;
			this.N_Letter.Text = "N";
			// 
			// lblFurtherCostMeasures
			// 
			this.lblFurtherCostMeasures.AutoSize = true;
			this.lblFurtherCostMeasures.BackColor = System.Drawing.Color.Gainsboro;
			this.tlpMain.SetColumnSpan(this.lblFurtherCostMeasures, 8);
			this.lblFurtherCostMeasures.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblFurtherCostMeasures.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.lblFurtherCostMeasures.ForeColor = System.Drawing.Color.MidnightBlue;
			this.lblFurtherCostMeasures.Location = new System.Drawing.Point(20, 399);
			this.lblFurtherCostMeasures.Margin = new System.Windows.Forms.Padding(0);
			this.lblFurtherCostMeasures.Name = "lblFurtherCostMeasures";
			this.lblFurtherCostMeasures.Size = new System.Drawing.Size(664, 20);
			this.lblFurtherCostMeasures.TabIndex = 330;
			this.lblFurtherCostMeasures.Text = "Further Cost Measures";
			this.lblFurtherCostMeasures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label5
			// 
			this.label5.AutoSize = true;
			this.label5.BackColor = System.Drawing.Color.Gainsboro;
			this.label5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label5.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.label5.ForeColor = System.Drawing.Color.MidnightBlue;
			this.label5.Location = new System.Drawing.Point(0, 399);
			this.label5.Margin = new System.Windows.Forms.Padding(0);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(20, 20);
			this.label5.TabIndex = 329;
			this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label4
			// 
			this.label4.AutoSize = true;
			this.label4.BackColor = System.Drawing.Color.Gainsboro;
			this.label4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label4.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.label4.ForeColor = System.Drawing.Color.MidnightBlue;
			this.label4.Location = new System.Drawing.Point(0, 256);
			this.label4.Margin = new System.Windows.Forms.Padding(0);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(20, 20);
			this.label4.TabIndex = 319;
			this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// lblHigherCostMeasures
			// 
			this.lblHigherCostMeasures.AutoSize = true;
			this.lblHigherCostMeasures.BackColor = System.Drawing.Color.Gainsboro;
			this.tlpMain.SetColumnSpan(this.lblHigherCostMeasures, 8);
			this.lblHigherCostMeasures.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblHigherCostMeasures.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.lblHigherCostMeasures.ForeColor = System.Drawing.Color.MidnightBlue;
			this.lblHigherCostMeasures.Location = new System.Drawing.Point(20, 256);
			this.lblHigherCostMeasures.Margin = new System.Windows.Forms.Padding(0);
			this.lblHigherCostMeasures.Name = "lblHigherCostMeasures";
			this.lblHigherCostMeasures.Size = new System.Drawing.Size(664, 20);
			this.lblHigherCostMeasures.TabIndex = 318;
			this.lblHigherCostMeasures.Text = "Higher Cost Measures";
			this.lblHigherCostMeasures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.BackColor = System.Drawing.Color.Gainsboro;
			this.label2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.label2.ForeColor = System.Drawing.Color.MidnightBlue;
			this.label2.Location = new System.Drawing.Point(0, 32);
			this.label2.Margin = new System.Windows.Forms.Padding(0);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(20, 20);
			this.label2.TabIndex = 317;
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// lblLowCostMeasures
			// 
			this.lblLowCostMeasures.AutoSize = true;
			this.lblLowCostMeasures.BackColor = System.Drawing.Color.Gainsboro;
			this.tlpMain.SetColumnSpan(this.lblLowCostMeasures, 8);
			this.lblLowCostMeasures.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblLowCostMeasures.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.lblLowCostMeasures.ForeColor = System.Drawing.Color.MidnightBlue;
			this.lblLowCostMeasures.Location = new System.Drawing.Point(20, 32);
			this.lblLowCostMeasures.Margin = new System.Windows.Forms.Padding(0);
			this.lblLowCostMeasures.Name = "lblLowCostMeasures";
			this.lblLowCostMeasures.Size = new System.Drawing.Size(664, 20);
			this.lblLowCostMeasures.TabIndex = 316;
			this.lblLowCostMeasures.Text = "Low Cost Measures";
			this.lblLowCostMeasures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.BackColor = System.Drawing.Color.LightSlateGray;
			this.label3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label3.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.label3.ForeColor = System.Drawing.Color.White;
			this.label3.Location = new System.Drawing.Point(0, 0);
			this.label3.Margin = new System.Windows.Forms.Padding(0);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(20, 32);
			this.label3.TabIndex = 309;
			// 
			// lblIndicativeCost
			// 
			this.lblIndicativeCost.AutoSize = true;
			this.lblIndicativeCost.BackColor = System.Drawing.Color.LightSlateGray;
			this.tlpMain.SetColumnSpan(this.lblIndicativeCost, 2);
			this.lblIndicativeCost.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblIndicativeCost.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.lblIndicativeCost.ForeColor = System.Drawing.Color.White;
			this.lblIndicativeCost.Location = new System.Drawing.Point(502, 0);
			this.lblIndicativeCost.Margin = new System.Windows.Forms.Padding(0);
			this.lblIndicativeCost.Name = "lblIndicativeCost";
			this.lblIndicativeCost.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			this.lblIndicativeCost.Size = new System.Drawing.Size(96, 32);
			this.lblIndicativeCost.TabIndex = 308;
			this.lblIndicativeCost.Text = "Actual\nCost (£)";
			// 
			// lblImprovementMeasures
			// 
			this.lblImprovementMeasures.AutoSize = true;
			this.lblImprovementMeasures.BackColor = System.Drawing.Color.LightSlateGray;
			this.lblImprovementMeasures.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblImprovementMeasures.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.lblImprovementMeasures.ForeColor = System.Drawing.Color.White;
			this.lblImprovementMeasures.Location = new System.Drawing.Point(20, 0);
			this.lblImprovementMeasures.Margin = new System.Windows.Forms.Padding(0);
			this.lblImprovementMeasures.Name = "lblImprovementMeasures";
			this.lblImprovementMeasures.Padding = new System.Windows.Forms.Padding(0, 3, 0, 3);
			this.lblImprovementMeasures.Size = new System.Drawing.Size(354, 32);
			this.lblImprovementMeasures.TabIndex = 307;
			this.lblImprovementMeasures.Text = "Improvement Measure";
			// 
			// A_Measure
			// 
			this.A_Measure.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.A_Measure.AutoSize = true;
			this.A_Measure.Location = new System.Drawing.Point(20, 55);
			this.A_Measure.Margin = new System.Windows.Forms.Padding(0);
			this.A_Measure.Name = "A_Measure";
			this.A_Measure.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.A_Measure.Size = new System.Drawing.Size(166, 21);
			this.A_Measure.TabIndex = 295;
			this.A_Measure.Text = "Increase Loft Insulation to 270mm";
			// 
			// A_Letter
			// 
			this.A_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.A_Letter.AutoSize = true;
			this.A_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.A_Letter.Location = new System.Drawing.Point(3, 59);
			this.A_Letter.Name = "A_Letter";
			this.A_Letter.Size = new System.Drawing.Size(14, 13);
			this.A_Letter.TabIndex = 294;
			this.A_Letter.Text = "A";
			// 
			// B_Letter
			// 
			this.B_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.B_Letter.AutoSize = true;
			this.B_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.B_Letter.Location = new System.Drawing.Point(3, 86);
			this.B_Letter.Name = "B_Letter";
			this.B_Letter.Size = new System.Drawing.Size(14, 13);
			this.B_Letter.TabIndex = 297;
			this.B_Letter.Text = "B";
			// 
			// C_Letter
			// 
			this.C_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.C_Letter.AutoSize = true;
			this.C_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.C_Letter.Location = new System.Drawing.Point(3, 111);
			this.C_Letter.Name = "C_Letter";
			this.C_Letter.Size = new System.Drawing.Size(14, 13);
			this.C_Letter.TabIndex = 300;
			this.C_Letter.Text = "C";
			// 
			// D_Letter
			// 
			this.D_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.D_Letter.AutoSize = true;
			this.D_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.D_Letter.Location = new System.Drawing.Point(3, 137);
			this.D_Letter.Name = "D_Letter";
			this.D_Letter.Size = new System.Drawing.Size(14, 13);
			this.D_Letter.TabIndex = 303;
			this.D_Letter.Text = "D";
			// 
			// E_Letter
			// 
			this.E_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.E_Letter.AutoSize = true;
			this.E_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.E_Letter.Location = new System.Drawing.Point(3, 164);
			this.E_Letter.Name = "E_Letter";
			this.E_Letter.Size = new System.Drawing.Size(14, 13);
			this.E_Letter.TabIndex = 305;
			this.E_Letter.Text = "E";
			// 
			// F_Letter
			// 
			this.F_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.F_Letter.AutoSize = true;
			this.F_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.F_Letter.Location = new System.Drawing.Point(3, 189);
			this.F_Letter.Name = "F_Letter";
			this.F_Letter.Size = new System.Drawing.Size(13, 13);
			this.F_Letter.TabIndex = 310;
			this.F_Letter.Text = "F";
			// 
			// G_Letter
			// 
			this.G_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.G_Letter.AutoSize = true;
			this.G_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.G_Letter.Location = new System.Drawing.Point(3, 213);
			this.G_Letter.Name = "G_Letter";
			this.G_Letter.Size = new System.Drawing.Size(14, 13);
			this.G_Letter.TabIndex = 312;
			this.G_Letter.Text = "G";
			// 
			// H_Letter
			// 
			this.H_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.H_Letter.AutoSize = true;
			this.H_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.H_Letter.Location = new System.Drawing.Point(3, 237);
			this.H_Letter.Name = "H_Letter";
			this.H_Letter.Size = new System.Drawing.Size(14, 13);
			this.H_Letter.TabIndex = 315;
			this.H_Letter.Text = "H";
			// 
			// I_Letter
			// 
			this.I_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.I_Letter.AutoSize = true;
			this.I_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.I_Letter.Location = new System.Drawing.Point(3, 281);
			this.I_Letter.Name = "I_Letter";
			this.I_Letter.Size = new System.Drawing.Size(10, 13);
			this.I_Letter.TabIndex = 320;
			this.I_Letter.Text = "I";
			// 
			// J_Letter
			// 
			this.J_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.J_Letter.AutoSize = true;
			this.J_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.J_Letter.Location = new System.Drawing.Point(3, 305);
			this.J_Letter.Name = "J_Letter";
			this.J_Letter.Size = new System.Drawing.Size(12, 13);
			this.J_Letter.TabIndex = 322;
			this.J_Letter.Text = "J";
			// 
			// K_Letter
			// 
			this.K_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.K_Letter.AutoSize = true;
			this.K_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.K_Letter.Location = new System.Drawing.Point(3, 329);
			this.K_Letter.Name = "K_Letter";
			this.K_Letter.Size = new System.Drawing.Size(14, 13);
			this.K_Letter.TabIndex = 324;
			this.K_Letter.Text = "K";
			// 
			// L_Letter
			// 
			this.L_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.L_Letter.AutoSize = true;
			this.L_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.L_Letter.Location = new System.Drawing.Point(3, 355);
			this.L_Letter.Name = "L_Letter";
			this.L_Letter.Size = new System.Drawing.Size(13, 13);
			this.L_Letter.TabIndex = 326;
			this.L_Letter.Text = "L";
			// 
			// M_Letter
			// 
			this.M_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.M_Letter.AutoSize = true;
			this.M_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.M_Letter.Location = new System.Drawing.Point(3, 380);
			this.M_Letter.Name = "M_Letter";
			this.M_Letter.Size = new System.Drawing.Size(14, 13);
			this.M_Letter.TabIndex = 328;
			this.M_Letter.Text = "M";
			// 
			// T_Letter
			// 
			this.T_Letter.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.T_Letter.AutoSize = true;
			this.T_Letter.ForeColor = System.Drawing.Color.Firebrick;
			this.T_Letter.Location = new System.Drawing.Point(3, 577);
			this.T_Letter.Name = "T_Letter";
			this.T_Letter.Size = new System.Drawing.Size(14, 13);
			this.T_Letter.TabIndex = 349;
			this.T_Letter.Text = "T";
			// 
			// A_IndicativeCost
			// 
			this.A_IndicativeCost.Location = new System.Drawing.Point(504, 54);
			this.A_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.A_IndicativeCost.Name = "A_IndicativeCost";
			this.A_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.A_IndicativeCost.TabIndex = 376;
			// 
			// B_IndicativeCost
			// 
			this.B_IndicativeCost.Location = new System.Drawing.Point(504, 81);
			this.B_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.B_IndicativeCost.Name = "B_IndicativeCost";
			this.B_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.B_IndicativeCost.TabIndex = 377;
			// 
			// C_IndicativeCost
			// 
			this.C_IndicativeCost.Location = new System.Drawing.Point(504, 108);
			this.C_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.C_IndicativeCost.Name = "C_IndicativeCost";
			this.C_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.C_IndicativeCost.TabIndex = 378;
			// 
			// D_IndicativeCost
			// 
			this.D_IndicativeCost.Location = new System.Drawing.Point(504, 132);
			this.D_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.D_IndicativeCost.Name = "D_IndicativeCost";
			this.D_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.D_IndicativeCost.TabIndex = 379;
			// 
			// E_IndicativeCost
			// 
			this.E_IndicativeCost.Location = new System.Drawing.Point(504, 159);
			this.E_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.E_IndicativeCost.Name = "E_IndicativeCost";
			this.E_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.E_IndicativeCost.TabIndex = 380;
			// 
			// F_IndicativeCost
			// 
			this.F_IndicativeCost.Location = new System.Drawing.Point(504, 186);
			this.F_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.F_IndicativeCost.Name = "F_IndicativeCost";
			this.F_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.F_IndicativeCost.TabIndex = 381;
			// 
			// G_IndicativeCost
			// 
			this.G_IndicativeCost.Location = new System.Drawing.Point(504, 210);
			this.G_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.G_IndicativeCost.Name = "G_IndicativeCost";
			this.G_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.G_IndicativeCost.TabIndex = 382;
			// 
			// H_IndicativeCost
			// 
			this.H_IndicativeCost.Location = new System.Drawing.Point(504, 234);
			this.H_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.H_IndicativeCost.Name = "H_IndicativeCost";
			this.H_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.H_IndicativeCost.TabIndex = 383;
			// 
			// I_IndicativeCost
			// 
			this.I_IndicativeCost.Location = new System.Drawing.Point(504, 278);
			this.I_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.I_IndicativeCost.Name = "I_IndicativeCost";
			this.I_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.I_IndicativeCost.TabIndex = 384;
			// 
			// J_IndicativeCost
			// 
			this.J_IndicativeCost.Location = new System.Drawing.Point(504, 302);
			this.J_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.J_IndicativeCost.Name = "J_IndicativeCost";
			this.J_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.J_IndicativeCost.TabIndex = 385;
			// 
			// K_IndicativeCost
			// 
			this.K_IndicativeCost.Location = new System.Drawing.Point(504, 326);
			this.K_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.K_IndicativeCost.Name = "K_IndicativeCost";
			this.K_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.K_IndicativeCost.TabIndex = 386;
			// 
			// L_IndicativeCost
			// 
			this.L_IndicativeCost.Location = new System.Drawing.Point(504, 350);
			this.L_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.L_IndicativeCost.Name = "L_IndicativeCost";
			this.L_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.L_IndicativeCost.TabIndex = 387;
			// 
			// M_IndicativeCost
			// 
			this.M_IndicativeCost.Location = new System.Drawing.Point(504, 377);
			this.M_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.M_IndicativeCost.Name = "M_IndicativeCost";
			this.M_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.M_IndicativeCost.TabIndex = 388;
			// 
			// N_IndicativeCost
			// 
			this.N_IndicativeCost.Location = new System.Drawing.Point(504, 421);
			this.N_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.N_IndicativeCost.Name = "N_IndicativeCost";
			this.N_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.N_IndicativeCost.TabIndex = 389;
			// 
			// O_IndicativeCost
			// 
			this.O_IndicativeCost.Location = new System.Drawing.Point(504, 445);
			this.O_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.O_IndicativeCost.Name = "O_IndicativeCost";
			this.O_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.O_IndicativeCost.TabIndex = 390;
			// 
			// P_IndicativeCost
			// 
			this.P_IndicativeCost.Location = new System.Drawing.Point(504, 472);
			this.P_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.P_IndicativeCost.Name = "P_IndicativeCost";
			this.P_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.P_IndicativeCost.TabIndex = 391;
			// 
			// Q_IndicativeCost
			// 
			this.Q_IndicativeCost.Location = new System.Drawing.Point(504, 499);
			this.Q_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.Q_IndicativeCost.Name = "Q_IndicativeCost";
			this.Q_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.Q_IndicativeCost.TabIndex = 392;
			// 
			// R_IndicativeCost
			// 
			this.R_IndicativeCost.Location = new System.Drawing.Point(504, 526);
			this.R_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.R_IndicativeCost.Name = "R_IndicativeCost";
			this.R_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.R_IndicativeCost.TabIndex = 393;
			// 
			// S_IndicativeCost
			// 
			this.S_IndicativeCost.Location = new System.Drawing.Point(504, 550);
			this.S_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.S_IndicativeCost.Name = "S_IndicativeCost";
			this.S_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.S_IndicativeCost.TabIndex = 394;
			// 
			// T_IndicativeCost
			// 
			this.T_IndicativeCost.Location = new System.Drawing.Point(504, 574);
			this.T_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.T_IndicativeCost.Name = "T_IndicativeCost";
			this.T_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.T_IndicativeCost.TabIndex = 395;
			// 
			// U_IndicativeCost
			// 
			this.U_IndicativeCost.Location = new System.Drawing.Point(504, 598);
			this.U_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.U_IndicativeCost.Name = "U_IndicativeCost";
			this.U_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.U_IndicativeCost.TabIndex = 396;
			// 
			// V_IndicativeCost
			// 
			this.V_IndicativeCost.Location = new System.Drawing.Point(504, 622);
			this.V_IndicativeCost.Margin = new System.Windows.Forms.Padding(2);
			this.V_IndicativeCost.Name = "V_IndicativeCost";
			this.V_IndicativeCost.Size = new System.Drawing.Size(80, 20);
			this.V_IndicativeCost.TabIndex = 397;
			// 
			// btnOK
			// 
			this.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.btnOK.Cursor = System.Windows.Forms.Cursors.Default;
			this.btnOK.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.btnOK.Location = new System.Drawing.Point(505, 668);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(80, 23);
			this.btnOK.TabIndex = 8;
			this.btnOK.Text = "&OK";
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// btnClose
			// 
			this.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.btnClose.Cursor = System.Windows.Forms.Cursors.Default;
			this.btnClose.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.btnClose.Location = new System.Drawing.Point(601, 668);
			this.btnClose.Name = "btnClose";
			this.btnClose.Size = new System.Drawing.Size(80, 23);
			this.btnClose.TabIndex = 7;
			this.btnClose.Text = "&Cancel";
			this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
			// 
			// A_DefaultCost
			// 
			this.A_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.A_DefaultCost.AutoSize = true;
			this.A_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.A_DefaultCost.Location = new System.Drawing.Point(377, 55);
			this.A_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.A_DefaultCost.Name = "A_DefaultCost";
			this.A_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.A_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.A_DefaultCost.TabIndex = 430;
			this.A_DefaultCost.Text = "0";
			// 
			// U_DefaultCost
			// 
			this.U_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.U_DefaultCost.AutoSize = true;
			this.U_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.U_DefaultCost.Location = new System.Drawing.Point(377, 597);
			this.U_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.U_DefaultCost.Name = "U_DefaultCost";
			this.U_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.U_DefaultCost.Size = new System.Drawing.Size(82, 21);
			this.U_DefaultCost.TabIndex = 431;
			this.U_DefaultCost.Text = "11,000 - 20,000";
			// 
			// B_DefaultCost
			// 
			this.B_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.B_DefaultCost.AutoSize = true;
			this.B_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.B_DefaultCost.Location = new System.Drawing.Point(377, 82);
			this.B_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.B_DefaultCost.Name = "B_DefaultCost";
			this.B_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.B_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.B_DefaultCost.TabIndex = 432;
			this.B_DefaultCost.Text = "0";
			// 
			// C_DefaultCost
			// 
			this.C_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.C_DefaultCost.AutoSize = true;
			this.C_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.C_DefaultCost.Location = new System.Drawing.Point(377, 107);
			this.C_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.C_DefaultCost.Name = "C_DefaultCost";
			this.C_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.C_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.C_DefaultCost.TabIndex = 433;
			this.C_DefaultCost.Text = "0";
			// 
			// D_DefaultCost
			// 
			this.D_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.D_DefaultCost.AutoSize = true;
			this.D_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.D_DefaultCost.Location = new System.Drawing.Point(377, 133);
			this.D_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.D_DefaultCost.Name = "D_DefaultCost";
			this.D_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.D_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.D_DefaultCost.TabIndex = 434;
			this.D_DefaultCost.Text = "0";
			// 
			// E_DefaultCost
			// 
			this.E_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.E_DefaultCost.AutoSize = true;
			this.E_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.E_DefaultCost.Location = new System.Drawing.Point(377, 160);
			this.E_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.E_DefaultCost.Name = "E_DefaultCost";
			this.E_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.E_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.E_DefaultCost.TabIndex = 435;
			this.E_DefaultCost.Text = "0";
			// 
			// F_DefaultCost
			// 
			this.F_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.F_DefaultCost.AutoSize = true;
			this.F_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.F_DefaultCost.Location = new System.Drawing.Point(377, 185);
			this.F_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.F_DefaultCost.Name = "F_DefaultCost";
			this.F_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.F_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.F_DefaultCost.TabIndex = 436;
			this.F_DefaultCost.Text = "0";
			// 
			// G_DefaultCost
			// 
			this.G_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.G_DefaultCost.AutoSize = true;
			this.G_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.G_DefaultCost.Location = new System.Drawing.Point(377, 209);
			this.G_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.G_DefaultCost.Name = "G_DefaultCost";
			this.G_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.G_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.G_DefaultCost.TabIndex = 437;
			this.G_DefaultCost.Text = "0";
			// 
			// H_DefaultCost
			// 
			this.H_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.H_DefaultCost.AutoSize = true;
			this.H_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.H_DefaultCost.Location = new System.Drawing.Point(377, 233);
			this.H_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.H_DefaultCost.Name = "H_DefaultCost";
			this.H_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.H_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.H_DefaultCost.TabIndex = 438;
			this.H_DefaultCost.Text = "0";
			// 
			// I_DefaultCost
			// 
			this.I_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.I_DefaultCost.AutoSize = true;
			this.I_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.I_DefaultCost.Location = new System.Drawing.Point(377, 277);
			this.I_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.I_DefaultCost.Name = "I_DefaultCost";
			this.I_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.I_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.I_DefaultCost.TabIndex = 439;
			this.I_DefaultCost.Text = "0";
			// 
			// J_DefaultCost
			// 
			this.J_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.J_DefaultCost.AutoSize = true;
			this.J_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.J_DefaultCost.Location = new System.Drawing.Point(377, 301);
			this.J_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.J_DefaultCost.Name = "J_DefaultCost";
			this.J_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.J_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.J_DefaultCost.TabIndex = 440;
			this.J_DefaultCost.Text = "0";
			// 
			// K_DefaultCost
			// 
			this.K_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.K_DefaultCost.AutoSize = true;
			this.K_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.K_DefaultCost.Location = new System.Drawing.Point(377, 325);
			this.K_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.K_DefaultCost.Name = "K_DefaultCost";
			this.K_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.K_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.K_DefaultCost.TabIndex = 441;
			this.K_DefaultCost.Text = "0";
			// 
			// L_DefaultCost
			// 
			this.L_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.L_DefaultCost.AutoSize = true;
			this.L_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.L_DefaultCost.Location = new System.Drawing.Point(377, 351);
			this.L_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.L_DefaultCost.Name = "L_DefaultCost";
			this.L_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.L_DefaultCost.Size = new System.Drawing.Size(98, 21);
			this.L_DefaultCost.TabIndex = 442;
			this.L_DefaultCost.Text = "200 - 500 (per item)";
			// 
			// M_DefaultCost
			// 
			this.M_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.M_DefaultCost.AutoSize = true;
			this.M_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.M_DefaultCost.Location = new System.Drawing.Point(377, 376);
			this.M_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.M_DefaultCost.Name = "M_DefaultCost";
			this.M_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.M_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.M_DefaultCost.TabIndex = 443;
			this.M_DefaultCost.Text = "0";
			// 
			// N_DefaultCost
			// 
			this.N_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.N_DefaultCost.AutoSize = true;
			this.N_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.N_DefaultCost.Location = new System.Drawing.Point(377, 420);
			this.N_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.N_DefaultCost.Name = "N_DefaultCost";
			this.N_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.N_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.N_DefaultCost.TabIndex = 444;
			this.N_DefaultCost.Text = "0";
			// 
			// O_DefaultCost
			// 
			this.O_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.O_DefaultCost.AutoSize = true;
			this.O_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.O_DefaultCost.Location = new System.Drawing.Point(377, 446);
			this.O_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.O_DefaultCost.Name = "O_DefaultCost";
			this.O_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.O_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.O_DefaultCost.TabIndex = 445;
			this.O_DefaultCost.Text = "0";
			// 
			// P_DefaultCost
			// 
			this.P_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.P_DefaultCost.AutoSize = true;
			this.P_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.P_DefaultCost.Location = new System.Drawing.Point(377, 473);
			this.P_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.P_DefaultCost.Name = "P_DefaultCost";
			this.P_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.P_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.P_DefaultCost.TabIndex = 446;
			this.P_DefaultCost.Text = "0";
			// 
			// Q_DefaultCost
			// 
			this.Q_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.Q_DefaultCost.AutoSize = true;
			this.Q_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.Q_DefaultCost.Location = new System.Drawing.Point(377, 500);
			this.Q_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.Q_DefaultCost.Name = "Q_DefaultCost";
			this.Q_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.Q_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.Q_DefaultCost.TabIndex = 447;
			this.Q_DefaultCost.Text = "0";
			// 
			// R_DefaultCost
			// 
			this.R_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R_DefaultCost.AutoSize = true;
			this.R_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.R_DefaultCost.Location = new System.Drawing.Point(377, 525);
			this.R_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.R_DefaultCost.Name = "R_DefaultCost";
			this.R_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.R_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.R_DefaultCost.TabIndex = 448;
			this.R_DefaultCost.Text = "0";
			// 
			// S_DefaultCost
			// 
			this.S_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.S_DefaultCost.AutoSize = true;
			this.S_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.S_DefaultCost.Location = new System.Drawing.Point(377, 549);
			this.S_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.S_DefaultCost.Name = "S_DefaultCost";
			this.S_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.S_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.S_DefaultCost.TabIndex = 449;
			this.S_DefaultCost.Text = "0";
			// 
			// T_DefaultCost
			// 
			this.T_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.T_DefaultCost.AutoSize = true;
			this.T_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.T_DefaultCost.Location = new System.Drawing.Point(377, 573);
			this.T_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.T_DefaultCost.Name = "T_DefaultCost";
			this.T_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.T_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.T_DefaultCost.TabIndex = 450;
			this.T_DefaultCost.Text = "0";
			// 
			// V_DefaultCost
			// 
			this.V_DefaultCost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.V_DefaultCost.AutoSize = true;
			this.V_DefaultCost.ForeColor = System.Drawing.Color.MidnightBlue;
			this.V_DefaultCost.Location = new System.Drawing.Point(377, 621);
			this.V_DefaultCost.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
			this.V_DefaultCost.Name = "V_DefaultCost";
			this.V_DefaultCost.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
			this.V_DefaultCost.Size = new System.Drawing.Size(13, 21);
			this.V_DefaultCost.TabIndex = 451;
			this.V_DefaultCost.Text = "0";
			// 
			// FormRdSAP2009_ALTAZO_IndicativeCosts
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(684, 694);
			this.Controls.Add(this.tlpMain);
			this.HelpButton = true;
			this.Icon = Lifespan.Properties.Resources.LifespanHousing;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "FormRdSAP2009_ALTAZO_IndicativeCosts";
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.Text = "CiHA (Update Improvement Costs)";
			this.tlpMain.ResumeLayout(false);
			this.tlpMain.PerformLayout();
			this.ResumeLayout(false);

		}
		#endregion
	}
}
