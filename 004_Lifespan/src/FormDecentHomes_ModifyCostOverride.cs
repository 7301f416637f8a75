/*
 * Edits one Decent Homes assessment item (compliant, work completed, cost override and, for some
 * items, component age, poor condition or type) and saves it to the highlighted property, the
 * checked properties, or every property in the current filter. A caller constructs the form, calls
 * LoadFormData and then FindAge or FindType as needed, all before showing it, because Form_Load
 * reads the stored layout and field name to choose which rows to hide and which cost to look up.
 * The check-box and combo handlers keep Compliant, Override and Cost consistent, using
 * CalculatedCost as the value Cost falls back to. On OK, each chosen property is cloned, updated,
 * recalculated, saved and logged to history inside one transaction, and the parent is then told
 * the highlighted property's code.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Properties;

namespace Lifespan
{
	public partial class FormDecentHomes_ModifyCostOverride : Form
	{
		/// <summary>
		/// Code of the highlighted property; it picks the single row in HighlightedOnly mode and is
		/// the value passed to UpdateParentControl.
		/// </summary>
		private int PropertyCode;

		/// <summary>
		/// Item key such as "DH1_3" or "DH2Key4"; it selects the cost lookup, the age list, the
		/// Type query and the fields written on OK.
		/// </summary>
		private string CompliantFieldName;
		/// <summary>
		/// Chooses which table rows Form_Load hides and which controls it disables.
		/// </summary>
		private FormType DisplayLayout;
		/// <summary>
		/// The cost Cost falls back to whenever Override is cleared or the item becomes
		/// non-compliant; Form_Load and a Type change may replace the value given to LoadFormData.
		/// </summary>
		private Double CalculatedCost;

		/// <summary>
		/// Raised after a successful commit so the owner can reload the given property.
		/// </summary>
		public delegate void UpdateHandler(int PropertyCode);
		public event UpdateHandler UpdateParentControl;

		/// <summary>
		/// Only Form_Load registers controls here, so in Edit_DH1 layout the OK check has nothing
		/// registered to test.
		/// </summary>
		private Lifespan.Core.Validator validation = new Lifespan.Core.Validator();

		/// <summary>
		/// Each value selects a different set of visible rows in Form_Load; any value outside the
		/// three falls through to the Edit_DH4 layout.
		/// </summary>
		public enum FormType
		{
			Edit_DH1 = 0,
			Edit_DH2 = 1,
			Edit_DH4 = 2
		}

		public FormDecentHomes_ModifyCostOverride()
		{
			// Wires every event handler, so the check-box handlers already fire when LoadFormData
			// changes those boxes.
			InitializeComponent();
		}

		/// <summary>
		/// Must run before the form loads, since Form_Load, FindType and FindAge all depend on the
		/// field name and layout stored here.
		/// </summary>
		public void LoadFormData(int PropertyCode, string Title, string UpdateColumnName, FormType DisplayLayout, Boolean Compliant, Boolean Completed, Boolean Override, Double Cost)
		{
			this.PropertyCode = PropertyCode;
			// Strips every "Cost" from the column name, e.g. "DH1_3Cost" becomes "DH1_3", the key
			// used by the later switches.
			this.CompliantFieldName = UpdateColumnName.Replace("Cost", "");
			this.DisplayLayout = DisplayLayout;
			// Stored before the check boxes are set, because their change handlers copy
			// CalculatedCost into Cost.Text.
			this.CalculatedCost = Cost;

			this.groupBox1.Text = Title;
			// The designer starts all three boxes checked, so only a false value raises a change
			// event here; for example Compliant = false runs Compliant_CheckStateChanged, which
			// enables Override and shows CalculatedCost.
			this.Compliant.Checked = Compliant;
			this.Completed.Checked = Completed;
			this.Override.Checked = Override;
			// Written last so the caller's cost replaces whatever the check-box handlers above
			// wrote into Cost.Text.
			this.Cost.Text = Cost.ToString();
		}

		/// <summary>
		/// Each cell of the row must hold a control, since the result of GetControlFromPosition is
		/// used without a check; setting the row height to 0 closes the gap the hidden controls
		/// leave.
		/// </summary>
		private void HideTableLayoutRow(int row)
		{
			for (int column = 0; column < this.tableLayoutPanel1.ColumnCount; column++)
			{
				// Hide any controls in this position
				this.tableLayoutPanel1.GetControlFromPosition(column, row).Visible = false;
			}

			// Squash the row
			this.tableLayoutPanel1.RowStyles[row].Height = 0;
		}

		/// <summary>
		/// True only when every control registered in Form_Load passes the validator.
		/// </summary>
		private Boolean ValidateFormData()
		{
			return this.validation.ValidateControls();
		}

		/// <summary>
		/// Layouts: rows 0-2 are age, poor condition and type, so Edit_DH1 shows only the
		/// compliance and cost rows, Edit_DH2 adds age and poor, and Edit_DH4 adds type.
		/// </summary>
		private void Form_Load(object sender, EventArgs e)
		{
			switch (this.DisplayLayout)
			{
					#region Edit_DH1

				case FormType.Edit_DH1:
					this.HideTableLayoutRow(0);
					this.HideTableLayoutRow(1);
					this.HideTableLayoutRow(2);
					// Replaces the cost passed to LoadFormData with the value looked up by the
					// item key; Cost.Text still shows the passed value until a handler rewrites
					// it.
					this.CalculatedCost = this.GetDecentHomes2Cost(this.CompliantFieldName);
					this.Override.Enabled = !(this.Compliant.Checked);
					break;
				#endregion

					#region Edit_DH2

				case FormType.Edit_DH2:
					this.validation.Add(this.Age, Validator.InputType.FreeText, "Component Age");
					this.HideTableLayoutRow(2);
					this.CalculatedCost = this.GetDecentHomes2Cost(this.CompliantFieldName);
					this.Override.Enabled = !(this.Compliant.Checked);
					// In this layout compliance is derived from age and poor condition by
					// Poor_CheckStateChanged, so the user cannot set it directly.
					this.Compliant.Enabled = false;
					break;
				#endregion

					#region Edit_DH4

				case FormType.Edit_DH4:
				default:
					// Type must pass validation before OK can save.
					this.validation.Add(this.Type, Validator.InputType.FreeText, "Component Age");
					this.HideTableLayoutRow(0);
					this.HideTableLayoutRow(1);
					this.Override.Enabled = !(this.Compliant.Checked);
					// The DH4 cost comes from the selected type in Type_SelectedIndexChanged
					// rather than from typing, unless Override re-enables it below.
					this.Cost.Enabled = false;
					this.Compliant.Enabled = false;
					break;
					#endregion
			}

			// Runs after the layout switch so a saved override always leaves Cost editable, even
			// where the switch disabled it.
			if (this.Override.Checked)
			{
				this.Cost.Enabled = true;
			}
		}

		/// <summary>
		/// Only the three DH4 keys set a query; for any other key Type keeps its empty SQLPopulate.
		/// Each query returns Value and SearchFieldName, and the second column is what
		/// Type_SelectedIndexChanged uses to look up the cost.
		/// </summary>
		public void FindType(string TypeFieldValue)
		{
			switch (this.CompliantFieldName)
			{
				#region DH4_1_ROW

				case "DH4_1":
					this.Type.SQLPopulate = "SELECT [Decent Homes 2 - Costs].[Value], [Decent Homes 2 - Costs].[SearchFieldName] "
					                        + "FROM [Decent Homes 2 - Costs] "
					                        + "WHERE (([Decent Homes 2 - Costs].[Group]='Thermal Comfort') "
					                        +
					                        "AND ([Decent Homes 2 - Costs].[Attribute]='Heating System')) "
					                        + "ORDER BY [Decent Homes 2 - Costs].[MenuOrder3]";
					break;
				#endregion

				#region DH4_2_ROW

				case "DH4_2":
					this.Type.SQLPopulate = "SELECT [Decent Homes 2 - Costs].[Value], [Decent Homes 2 - Costs].[SearchFieldName] "
					                        + "FROM [Decent Homes 2 - Costs] "
					                        + "WHERE (([Decent Homes 2 - Costs].[Group]='Thermal Comfort') "
					                        + "AND ([Decent Homes 2 - Costs].[Attribute]='Wall Type')) "
					                        +
					                        "ORDER BY [Decent Homes 2 - Costs].[MenuOrder3];";
					break;
				#endregion

				#region DH4_3_ROW

				case "DH4_3":
					this.Type.SQLPopulate = "SELECT [Decent Homes 2 - Costs].[Value], [Decent Homes 2 - Costs].[SearchFieldName] "
					                        + "FROM [Decent Homes 2 - Costs] "
					                        + "WHERE (([Decent Homes 2 - Costs].[Group]='Thermal Comfort') "
					                        +
					                        "AND ([Decent Homes 2 - Costs].[Attribute]='Roof Insulation')) "
					                        + "ORDER BY [Decent Homes 2 - Costs].[MenuOrder3];";
					break;
					#endregion
			}

			// Applied after the query so the stored type text is placed on the newly set list.
			this.Type.SelectedText = TypeFieldValue;
		}

		/// <summary>
		/// AddRange appends, so a second call adds the age list again after the first; setting the
		/// selection can raise SelectedIndexChanged on Age, which runs Poor_CheckStateChanged and
		/// recomputes compliance.
		/// </summary>
		public void FindAge(string strDwellingType, Boolean fShowNotApplicable, string AgeValue)
		{
			var dao = new DecentHomesDao();
			this.Age.Items.AddRange(dao.GetDecentHomesAgeList(strDwellingType, this.CompliantFieldName, fShowNotApplicable));
			this.Age.SelectedItem = AgeValue;
		}

		private void Form_Shown(object sender, EventArgs e)
		{
		}

		// Used when the form is in edit mode DH4
		private void Type_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Index 1 is the SearchFieldName column of the FindType query, so the cost comes from
			// the row whose key matches the chosen type.
			this.CalculatedCost = this.GetDecentHomes2Cost(this.Type.SelectedComboRowsItem[1].ToString());
			this.Cost.Text = this.CalculatedCost.ToString();
			// A zero cost marks the item compliant; when this changes the box,
			// Compliant_CheckStateChanged then clears Override and sets Cost to "0".
			this.Compliant.Checked = (this.CalculatedCost == 0);
		}

		/// <summary>
		/// Gets back the Costs according to the Name fields that relate to this Dialog.
		/// </summary>
		/// <param name="strCompliantFieldName">The Database Compliant fields that relate to this Dialog - Select the Appropriate Cost.</param>
		/// <returns>Double Type Returned that Relates to the Cost of the Costs Table.</returns>
		private double GetDecentHomes2Cost(string strCompliantFieldName)
		{
			// Reads the first Cost row whose SearchFieldName equals the given key; any exception
			// from the query or the number conversion is rethrown wrapped with the key in its
			// message.
			SQLServer SQLServer = Utilities.CreateSqlServer();
			try
			{
				var Result =
					SQLServer.GetDataRow("select top 1 [Cost] from [Decent Homes 2 - Costs] where [SearchFieldName]='"
					                     + SqlHelpers.SafeSqlLiteral(strCompliantFieldName) + "'")[0].ToString();
				return Convert.ToDouble(Result);
			}
			catch (Exception ex)
			{
				throw new Exception("Could not load decent homes cost \"" + strCompliantFieldName + "\"", ex);
			}
		}

		/// <summary>
		/// All chosen properties are saved in one transaction: any exception, including a
		/// non-numeric Cost or an unknown field key, rolls back every property and leaves the form
		/// open.
		/// </summary>
		private void buttonOk_Click(object sender, EventArgs e)
		{
			if (!this.ValidateFormData())
			{
				// Invalid input leaves the form open with nothing written.
				return;
			}

			var SQLServer = Utilities.CreateSqlServer();
			var daoDH = new DecentHomesDao();
			var busobj = new DecentHomesBusObj();

			// Update Cursor
			Cursor.Current = Cursors.WaitCursor;

			try
			{
				// Begin Transaction

				SQLServer.BeginTransaction();

				// Since && binds tighter than ||, a row is updated when it is checked in Selected
				// mode, always in ALL mode, or when its Tag equals PropertyCode in Highlighted
				// mode.
				foreach (ListViewItem item in Utilities.PropertyFilter.AddressItemArray)
				{
					// Do i update this property
					if (ApplyToSelected.Checked && item.Checked
					    || ApplyToAll.Checked
					    || HighlightedOnly.Checked && Convert.ToInt32(item.Tag) == this.PropertyCode)
					{
						// Grab Property
						var dhcurrent = daoDH.SelectDecentHomes(Convert.ToInt32(item.Tag), SQLServer);
						// Properties without a Decent Homes record are skipped without error.
						if (dhcurrent != null)
						{
                            // Deep Cloning, so everything is done by Value not Reference.
                            DecentHomes dhnew = (DecentHomes)dhcurrent.Clone(); 

							#region Set Internal Values

							// Each case copies the form values onto the fields for one item; the
							// Age and Poor values are written only for DH2 keys, and Type text
							// only for DH4 keys.
							switch (this.CompliantFieldName)
							{
								case "DH1_1":
									dhnew.DH1_1 = this.Compliant.Checked;
									dhnew.DH1_1Completed = this.Completed.Checked;
									dhnew.DH1_1Override = this.Override.Checked;
									dhnew.DH1_1Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH1_2":
									dhnew.DH1_2 = this.Compliant.Checked;
									dhnew.DH1_2Completed = this.Completed.Checked;
									dhnew.DH1_2Override = this.Override.Checked;
									dhnew.DH1_2Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH1_3":
									dhnew.DH1_3 = this.Compliant.Checked;
									dhnew.DH1_3Completed = this.Completed.Checked;
									dhnew.DH1_3Override = this.Override.Checked;
									dhnew.DH1_3Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH1_4":
									dhnew.DH1_4 = this.Compliant.Checked;
									dhnew.DH1_4Completed = this.Completed.Checked;
									dhnew.DH1_4Override = this.Override.Checked;
									dhnew.DH1_4Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH1_5":
									dhnew.DH1_5 = this.Compliant.Checked;
									dhnew.DH1_5Completed = this.Completed.Checked;
									dhnew.DH1_5Override = this.Override.Checked;
									dhnew.DH1_5Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH1_6":
									dhnew.DH1_6 = this.Compliant.Checked;
									dhnew.DH1_6Completed = this.Completed.Checked;
									dhnew.DH1_6Override = this.Override.Checked;
									dhnew.DH1_6Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH1_7":
									dhnew.DH1_7 = this.Compliant.Checked;
									dhnew.DH1_7Completed = this.Completed.Checked;
									dhnew.DH1_7Override = this.Override.Checked;
									dhnew.DH1_7Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH1_8":
									dhnew.DH1_8 = this.Compliant.Checked;
									dhnew.DH1_8Completed = this.Completed.Checked;
									dhnew.DH1_8Override = this.Override.Checked;
									dhnew.DH1_8Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH1_9":
									dhnew.DH1_9 = this.Compliant.Checked;
									dhnew.DH1_9Completed = this.Completed.Checked;
									dhnew.DH1_9Override = this.Override.Checked;
									dhnew.DH1_9Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH3_1":
									dhnew.DH3_1 = this.Compliant.Checked;
									dhnew.DH3_1Completed = this.Completed.Checked;
									dhnew.DH3_1Override = this.Override.Checked;
									dhnew.DH3_1Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH3_2":
									dhnew.DH3_2 = this.Compliant.Checked;
									dhnew.DH3_2Completed = this.Completed.Checked;
									dhnew.DH3_2Override = this.Override.Checked;
									dhnew.DH3_2Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH3_3":
									dhnew.DH3_3 = this.Compliant.Checked;
									dhnew.DH3_3Completed = this.Completed.Checked;
									dhnew.DH3_3Override = this.Override.Checked;
									dhnew.DH3_3Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH3_4":
									dhnew.DH3_4 = this.Compliant.Checked;
									dhnew.DH3_4Completed = this.Completed.Checked;
									dhnew.DH3_4Override = this.Override.Checked;
									dhnew.DH3_4Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH3_5":
									dhnew.DH3_5 = this.Compliant.Checked;
									dhnew.DH3_5Completed = this.Completed.Checked;
									dhnew.DH3_5Override = this.Override.Checked;
									dhnew.DH3_5Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH3_6":
									dhnew.DH3_6 = this.Compliant.Checked;
									dhnew.DH3_6Completed = this.Completed.Checked;
									dhnew.DH3_6Override = this.Override.Checked;
									dhnew.DH3_6Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key1":
									dhnew.DH2KeyAge1 = this.Age.Text;
									dhnew.DH2KeyPoor1 = this.Poor.Checked;
									dhnew.DH2Key1 = this.Compliant.Checked;
									dhnew.DH2Key1Completed = this.Completed.Checked;
									dhnew.DH2Key1Override = this.Override.Checked;
									dhnew.DH2Key1Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key2":
									dhnew.DH2KeyAge2 = this.Age.Text;
									dhnew.DH2KeyPoor2 = this.Poor.Checked;
									dhnew.DH2Key2 = this.Compliant.Checked;
									dhnew.DH2Key2Completed = this.Completed.Checked;
									dhnew.DH2Key2Override = this.Override.Checked;
									dhnew.DH2Key2Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key3":
									dhnew.DH2KeyAge3 = this.Age.Text;
									dhnew.DH2KeyPoor3 = this.Poor.Checked;
									dhnew.DH2Key3 = this.Compliant.Checked;
									dhnew.DH2Key3Completed = this.Completed.Checked;
									dhnew.DH2Key3Override = this.Override.Checked;
									dhnew.DH2Key3Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key4":
									dhnew.DH2KeyAge4 = this.Age.Text;
									dhnew.DH2KeyPoor4 = this.Poor.Checked;
									dhnew.DH2Key4 = this.Compliant.Checked;
									dhnew.DH2Key4Completed = this.Completed.Checked;
									dhnew.DH2Key4Override = this.Override.Checked;
									dhnew.DH2Key4Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key5":
									dhnew.DH2KeyAge5 = this.Age.Text;
									dhnew.DH2KeyPoor5 = this.Poor.Checked;
									dhnew.DH2Key5 = this.Compliant.Checked;
									dhnew.DH2Key5Completed = this.Completed.Checked;
									dhnew.DH2Key5Override = this.Override.Checked;
									dhnew.DH2Key5Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key6":
									dhnew.DH2KeyAge6 = this.Age.Text;
									dhnew.DH2KeyPoor6 = this.Poor.Checked;
									dhnew.DH2Key6 = this.Compliant.Checked;
									dhnew.DH2Key6Completed = this.Completed.Checked;
									dhnew.DH2Key6Override = this.Override.Checked;
									dhnew.DH2Key6Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key7":
									dhnew.DH2KeyAge7 = this.Age.Text;
									dhnew.DH2KeyPoor7 = this.Poor.Checked;
									dhnew.DH2Key7 = this.Compliant.Checked;
									dhnew.DH2Key7Completed = this.Completed.Checked;
									dhnew.DH2Key7Override = this.Override.Checked;
									dhnew.DH2Key7Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key8":
									dhnew.DH2KeyAge8 = this.Age.Text;
									dhnew.DH2KeyPoor8 = this.Poor.Checked;
									dhnew.DH2Key8 = this.Compliant.Checked;
									dhnew.DH2Key8Completed = this.Completed.Checked;
									dhnew.DH2Key8Override = this.Override.Checked;
									dhnew.DH2Key8Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key9":
									dhnew.DH2KeyAge9 = this.Age.Text;
									dhnew.DH2KeyPoor9 = this.Poor.Checked;
									dhnew.DH2Key9 = this.Compliant.Checked;
									dhnew.DH2Key9Completed = this.Completed.Checked;
									dhnew.DH2Key9Override = this.Override.Checked;
									dhnew.DH2Key9Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key10":
									dhnew.DH2KeyAge10 = this.Age.Text;
									dhnew.DH2KeyPoor10 = this.Poor.Checked;
									dhnew.DH2Key10 = this.Compliant.Checked;
									dhnew.DH2Key10Completed = this.Completed.Checked;
									dhnew.DH2Key10Override = this.Override.Checked;
									dhnew.DH2Key10Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Key11":
									dhnew.DH2KeyAge11 = this.Age.Text;
									dhnew.DH2KeyPoor11 = this.Poor.Checked;
									dhnew.DH2Key11 = this.Compliant.Checked;
									dhnew.DH2Key11Completed = this.Completed.Checked;
									dhnew.DH2Key11Override = this.Override.Checked;
									dhnew.DH2Key11Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH2Other1":
									dhnew.DH2OtherAge1 = this.Age.Text;
									dhnew.DH2OtherPoor1 = this.Poor.Checked;
									dhnew.DH2Other1 = this.Compliant.Checked;
									dhnew.DH2Other1Completed = this.Completed.Checked;
									dhnew.DH2Other1Override = this.Override.Checked;
									dhnew.DH2Other1Cost = Convert.ToDouble(this.Cost.Text);

									// THESE ARE THE DECENT HOMES 3 AGE CONDITIONS
									dhnew.DH3_1 = ConvertAdapter.ToInt32(dhnew.DH2OtherAge1) <= 20;
									// Both age conditions are recomputed whenever either of the
									// first two DH2 "Other" ages is saved; e.g. ages "15" and "35"
									// give DH3_1 true and DH3_3 false.
									dhnew.DH3_3 = ConvertAdapter.ToInt32(dhnew.DH2OtherAge2) <= 30;
									break;
								case "DH2Other2":
									dhnew.DH2OtherAge2 = this.Age.Text;
									dhnew.DH2OtherPoor2 = this.Poor.Checked;
									dhnew.DH2Other2 = this.Compliant.Checked;
									dhnew.DH2Other2Completed = this.Completed.Checked;
									dhnew.DH2Other2Override = this.Override.Checked;
									dhnew.DH2Other2Cost = Convert.ToDouble(this.Cost.Text);

									// THESE ARE THE DECENT HOMES 3 AGE CONDITIONS
									dhnew.DH3_1 = ConvertAdapter.ToInt32(dhnew.DH2OtherAge1) <= 20;
									dhnew.DH3_3 = ConvertAdapter.ToInt32(dhnew.DH2OtherAge2) <= 30;
									break;
								case "DH2Other3":
									dhnew.DH2OtherAge3 = this.Age.Text;
									dhnew.DH2OtherPoor3 = this.Poor.Checked;
									dhnew.DH2Other3 = this.Compliant.Checked;
									dhnew.DH2Other3Completed = this.Completed.Checked;
									dhnew.DH2Other3Override = this.Override.Checked;
									dhnew.DH2Other3Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH4_1":
									dhnew.DH4_1 = this.Type.Text;
									dhnew.DH4_1Compliant = this.Compliant.Checked;
									dhnew.DH4_1Completed = this.Completed.Checked;
									dhnew.DH4_1Override = this.Override.Checked;
									dhnew.DH4_1Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH4_2":
									dhnew.DH4_2 = this.Type.Text;
									dhnew.DH4_2Compliant = this.Compliant.Checked;
									dhnew.DH4_2Completed = this.Completed.Checked;
									dhnew.DH4_2Override = this.Override.Checked;
									dhnew.DH4_2Cost = Convert.ToDouble(this.Cost.Text);
									break;
								case "DH4_3":
									dhnew.DH4_3 = this.Type.Text;
									dhnew.DH4_3Compliant = this.Compliant.Checked;
									dhnew.DH4_3Completed = this.Completed.Checked;
									dhnew.DH4_3Override = this.Override.Checked;
									dhnew.DH4_3Cost = Convert.ToDouble(this.Cost.Text);
									break;
								default:
									// An unknown key aborts the whole batch through the catch
									// below.
									throw new Exception("The field selected to be updated could not be found \""
									                    + this.CompliantFieldName + "\"");
							}

							#endregion

							// Refresh the Summary Values.
							busobj.CalculateDecentHomes(dhnew, SQLServer, true);

							// Update DH
							daoDH.UpdateDecentHomes(dhnew, SQLServer);

							// History - Catch previous changes.
							var history = new History {Action = "Update", ProcedureName = "Property Assets\nEdit Decent Homes", TableName = "Surveys - Decent Homes 2"};
							// Compares the untouched original with the edited clone, which is why
							// the edits were made on a copy.
							history.GetChangesDecentHomes(dhcurrent, dhnew); // Generates all the Changes               
							var historyDao = new HistoryDao();
							// Fills in the address details for this property before the entry is
							// written in the same transaction.
							history = historyDao.HistoryFindAddress(history, Convert.ToInt32(item.Tag), SQLServer);
							historyDao.CreateHistory(history, SQLServer);
						}
					}
				}

				// Commit Transaction
				SQLServer.CommitTransaction();

				// Call Decent Home Updated to the BG form -- This updates the Parent Window so that costs and decent home saves are updated and show straight away
				this.UpdateParentControl(this.PropertyCode);

				// Close
				this.Close();
			}
			catch (Exception ex)
			{
				// Roll Back Transaction
				SQLServer.RollbackTransaction();

				// Handle Exception
				Utilities.HandleException("Could not update the decent homes survey(s).", ex);
			}
			finally
			{
				// Update Cursor
				Cursor.Current = Cursors.Default;
			}
		}

		/// <summary>
		/// Closes without saving or raising UpdateParentControl.
		/// </summary>
		private void buttonCancel_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// Clearing Override throws away any typed cost and restores the calculated one.
		/// </summary>
		private void Override_CheckStateChanged(object sender, EventArgs e)
		{
			if (this.Override.Checked)
			{
				this.Cost.Enabled = true;
			}
			else
			{
				this.Cost.Text = this.CalculatedCost.ToString();
				this.Cost.Enabled = false;
			}
		}

		/// <summary>
		/// A compliant item carries no cost, so checking Compliant forces Override off and Cost to
		/// "0"; unchecking restores the calculated cost and lets the user override it.
		/// </summary>
		private void Compliant_CheckStateChanged(object sender, EventArgs e)
		{
			if (!this.Compliant.Checked)
			{
				this.Override.Enabled = true;
				this.Cost.Text = this.CalculatedCost.ToString();
			}
			else
			{
				this.Override.Checked = false;
				this.Cost.Text = "0";
				this.Override.Enabled = false;
				this.Cost.Enabled = false;
			}
		}

		/// <summary>
		/// Also handles Age selection changes (wired in InitializeComponent). The item is
		/// non-compliant only when Age is "Old" and Poor is checked; any other pair makes it
		/// compliant with a zero cost. Changing Compliant.Checked here also runs
		/// Compliant_CheckStateChanged, which repeats the same writes.
		/// </summary>
		private void Poor_CheckStateChanged(object sender, EventArgs e)
		{
			// For Door Condition - We have changed it to Boolean just like all the others.
			// When its Old it needs to not be compliant. Otherwise its compliant.
			if (Age.Text == "Old" && Poor.Checked)
			{
				Compliant.Checked = false;
				Override.Enabled = true;
				Cost.Text = CalculatedCost.ToString();
			}
			else
			{
				Compliant.Checked = true;
				Override.Checked = false;
				Cost.Text = "0";
				Override.Enabled = false;
				Cost.Enabled = false;
			}
		}

		private void FormDecentHomes_ModifyCostOverride_HelpButtonClicked(object sender, CancelEventArgs e)
		{
			// Both help routes open the same topic.
			Utilities.ShowHelp("FormDecentHomes_ModifyCostOverride");
		}

		private void FormDecentHomes_ModifyCostOverride_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Utilities.ShowHelp("FormDecentHomes_ModifyCostOverride");
		}
	}
}
