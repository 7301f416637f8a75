/*
 * Builds property search filter choices in a dialog. On load it copies the stored asset filter
 * from Utilities.PropertyFilter into the include and exclude checkboxes, and relabels lookup
 * radios with prompts from SystemSettings. Radio buttons share a few handlers that read the
 * sender's Text and Tag to decide what to load into the subset selector or into the attribute name
 * and value combos, mostly through SQL sent via the server field. Picking an attribute name
 * cascades into a value list, so handlers that want values enable the value combo before they
 * select index 0. Specialist criteria live on five tab pages that start hidden and are shown one
 * at a time; the energy and Decent Homes tabs each run their own chain of dependent combos.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Text.RegularExpressions;
using System.Web;
using Lifespan.Core;
using Lifespan.Common;
using Lifespan.Business_Objects;

namespace Lifespan
{
	public partial class FilterSearch : Form
	{
		/// <summary>
		/// Used by every inline SQL query in this form; one instance per form.
		/// </summary>
		private SQLServer server = Utilities.CreateSqlServer();
		/// <summary>
		/// Holds the attribute rows (name, field name, field type) of the energy category chosen
		/// last. Each category change replaces it, and it starts as an empty table so its row loop
		/// is harmless before the first choice.
		/// </summary>
		private DataTable energy_attributes = new DataTable();
		
		public event ReloadSearchResults SearchNow;

		public FilterSearch()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Runs when the form loads, so the checkboxes and captions show the filter and settings in
		/// force at that moment.
		/// </summary>
		private void FilterSearch_Load(object sender, EventArgs e)
		{
			// All five specialist tabs start hidden; AttributeTypeNewTabs shows at most one of
			// them again.
			dynamicTabControl1.ShowOrHide(tabPageDecentHomes, false);
			dynamicTabControl1.ShowOrHide(tabPageEnergy, false);
			dynamicTabControl1.ShowOrHide(tabPageWHQS, false);
			dynamicTabControl1.ShowOrHide(tabPageHHSRS, false);
			dynamicTabControl1.ShowOrHide(tabPageFire, false);

			// Clear is offered only when something differs from the default. For example, no
			// custom filters but an asset filter whose IsDefaulted is false still enables the
			// button.
			buttonClearFilter.Enabled = (Utilities.PropertyFilter.CustomFilters.Count > 0) || (Utilities.PropertyFilter.CurrentAssetFilter.IsDefaulted == false);

			// Copies the stored asset filter into the checkboxes one to one; note that IncludeRoom
			// maps to IncludeNonDwelling.
			FilterAssetTypes f_asset = Utilities.PropertyFilter.CurrentAssetFilter;

			IncludeEstate.Checked  = f_asset.IncludeEstate; 
			IncludeBlock.Checked = f_asset.IncludeBlock; 
			IncludeDwelling.Checked = f_asset.IncludeDwelling; 
			IncludeRoom.Checked = f_asset.IncludeNonDwelling;
				
			IncludeSurveyed.Checked = f_asset.IncludeSurveyed;
			IncludeCloned.Checked = f_asset.IncludeCloned;
			IncludePartial.Checked = f_asset.IncludePartialCloned;
			IncludeAddressOnly.Checked = f_asset.IncludeAddressOnly;
			IncludeEditedCopy.Checked = f_asset.IncludeEditedCopy;

			ExcludeLeased.Checked = f_asset.ExcludeLeased;
			ExcludeSold.Checked = f_asset.ExcludeSold;
			ExcludeDemolished.Checked = f_asset.ExcludeDemolished;
			ExcludeTransfered.Checked = f_asset.ExcludeTransfered;
			ExcludeExpired1.Checked = f_asset.ExcludeExpired1;
			ExcludeExpired2.Checked = f_asset.ExcludeExpired2;
			ExcludeOther.Checked = f_asset.ExcludeOther;

			// Only the caption changes here; AttributeTypeNewTabs checks the mode again when it
			// picks a tab.
			if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
				radioAttributeTypeDecentHomes.Text = "Welsh Housing Quality Standard";

			// Lookup captions come from site settings, so handlers read Tag to decide what to load
			// and use Text only as the label caption.
			radioLookupUPRN.Text = SystemSettings.UPRNPrompt + " (Contains)";
			
			radioLookupTown.Text = SystemSettings.TownPrompt;
			radioLookupPostCode.Text = SystemSettings.PostcodePrompt;
			radioLookupDistrict.Text = SystemSettings.DistrictPrompt;
			radioLookupEstate.Text = SystemSettings.EstatePrompt;
			radioLookupBlock.Text = SystemSettings.BlockPrompt;
			radioLookupArchetype.Text = SystemSettings.ArchetypePrompt;

			radioLookupAnalysis1.Text = SystemSettings.Analysis1Prompt;
			radioLookupAnalysis2.Text = SystemSettings.Analysis2Prompt;
			radioLookupAnalysis3.Text = SystemSettings.Analysis3Prompt;
			radioLookupAnalysis4.Text = SystemSettings.Analysis4Prompt;

			ExcludeExpired1.Text = SystemSettings.ExpiredProperty1Prompt;
			ExcludeExpired2.Text = SystemSettings.ExpiredProperty2Prompt;

			checkBoxClassicSearch.Checked = SystemSettings.ClassicSearch;
		}

		/// <summary>
		/// Hides every specialist tab; attribute handlers call it first so a tab from an earlier
		/// choice does not stay visible.
		/// </summary>
		private void RemoveTabs()
		{
			dynamicTabControl1.ShowOrHide(tabPageDecentHomes, false);
			dynamicTabControl1.ShowOrHide(tabPageEnergy, false);
			dynamicTabControl1.ShowOrHide(tabPageWHQS, false);
			dynamicTabControl1.ShowOrHide(tabPageHHSRS, false);
			dynamicTabControl1.ShowOrHide(tabPageFire, false);
		}

		#region Button Events

		private void buttonCancel_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		#endregion

		#region SubSet
		/// <summary>
		/// Shared handler for the location lookup radios. The Tag names a
		/// Utilities.LocationDescription member and is matched case-insensitively; a Tag that
		/// matches no member makes Enum.Parse throw.
		/// </summary>
		private void SubSetTypeLookup(object sender, EventArgs e)
		{
			comboSubsetTypesSelector.Enabled = true;

			RadioButton button = (RadioButton)sender;
			labelSubsetTypesDropdownCaption.Text = button.Text;

			comboSubsetTypesSelector.Enabled = true;
			// DropDownList limits the user to the loaded names.
			comboSubsetTypesSelector.DropDownStyle = ComboBoxStyle.DropDownList;


			Utilities.LocationDescription type = (Utilities.LocationDescription)Enum.Parse(typeof(Utilities.LocationDescription), button.Tag.ToString(), true);
            
			Data_Access_Objects.AddressDao dao = new Data_Access_Objects.AddressDao();
			
			// Binds the rows with Name shown and Code as the value. This binding is why the other
			// subset handlers clear DataSource before they touch Items.
			Utilities.PopulateComboboxFromArrayList(comboSubsetTypesSelector, dao.SelectMultipleLocationCategory(type), "Name", "Code");

			if (comboSubsetTypesSelector.Items.Count > 0)
				comboSubsetTypesSelector.SelectedIndex = 0;
		}

		private void SubSetSearchHistory(object sender, EventArgs e)
		{
			RadioButton button = (RadioButton)sender;
			labelSubsetTypesDropdownCaption.Text = button.Text;

			// DataSource must be cleared before Items.Clear, because a ComboBox still bound by
			// SubSetTypeLookup does not allow its Items to be changed.
			comboSubsetTypesSelector.DataSource = null;
			comboSubsetTypesSelector.Items.Clear();
			comboSubsetTypesSelector.Enabled = true;
			// DropDown lets the user edit a past search string or type a new one.
			comboSubsetTypesSelector.DropDownStyle = ComboBoxStyle.DropDown;

			// Newest first (ORDER BY Time DESC), so selecting index 0 below picks the user's
			// latest subset search.
			DataTable dataTable = server.GetDataTable("SELECT SearchString FROM [SEARCH LIST] WHERE (ProcName = 'PROPERTY DETAILS - SUBSET' AND UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "') ORDER BY Time DESC");

			if (dataTable != null)
			{
				for (int i = 0; i < dataTable.Rows.Count; i++)
				{
					comboSubsetTypesSelector.Items.Add(dataTable.Rows[i][0].ToString());
				}

				if (comboSubsetTypesSelector.Items.Count > 0)
					comboSubsetTypesSelector.SelectedIndex = 0;		
			}
		}

		private void SubSetPropertySurveys(object sender, EventArgs e)
		{
			comboSubsetTypesSelector.DataSource = null;
			comboSubsetTypesSelector.Items.Clear();
			comboSubsetTypesSelector.Enabled = true;
			
			RadioButton button = (RadioButton)sender;
			labelSubsetTypesDropdownCaption.Text = button.Text;

			comboSubsetTypesSelector.Enabled = true;
			

			// The Tag holds a bracketed table and column. For example, "[T].[C]" gives group 1 "T"
			// and group 2 "C"; no closing bracket is needed after the column because group 2 stops
			// at the first ]. A Tag of any other shape leaves the selector empty.
			Match m = Regex.Match(button.Tag.ToString(), @"(?:\[(?<1>[^\]]*)\][\.][\[](?<2>[^\]]*))", RegexOptions.IgnoreCase);

			if (m.Success)
			{
				// Distinct, sorted values of that column become the choices, so the user picks a
				// value that exists in the table.
				DataTable dataTable = server.GetDataTable("SELECT DISTINCT [" + m.Groups[2].ToString() + "] FROM [" + m.Groups[1].ToString() + "] ORDER BY [" + m.Groups[2].ToString() + "]");
				
				if (dataTable != null)
				{
					for (int i = 0; i < dataTable.Rows.Count; i++)
					{
						comboSubsetTypesSelector.Items.Add(dataTable.Rows[i][0].ToString());
					}

					if (comboSubsetTypesSelector.Items.Count > 0)
						comboSubsetTypesSelector.SelectedIndex = 0; 
					}
				}
		}
			
		/// <summary>
		/// The property filter needs no value, so the selector ends up emptied and disabled.
		/// </summary>
		private void SubsetPropertyFilter(object sender, EventArgs e)
		{
			comboSubsetTypesSelector.DataSource = null;
			comboSubsetTypesSelector.Items.Clear();
			comboSubsetTypesSelector.Enabled = true;
			
			comboSubsetTypesSelector.Text = "";
			comboSubsetTypesSelector.Enabled = false;
		}

		/// <summary>
		/// The survey date subset takes its value from a dialog rather than from the combo list.
		/// </summary>
		private void SubsetDateFilter(object sender, EventArgs e)
		{
			labelSubsetTypesDropdownCaption.Text = "Survey date";
			comboSubsetTypesSelector.Enabled = false;

			DateRangeDialog dialog = new DateRangeDialog();
			// The dialog opens with today as both the start and the end.
			dialog.LoadFormData(DateTime.Now, DateTime.Now);

			// Only a Yes result stores the range. Any other result leaves SurveyDateRange as it
			// was and shows today's date as the text.
			if (dialog.ShowDialog() == DialogResult.Yes)
			{
				SurveyDateRange = dialog.GetDateRange;
				comboSubsetTypesSelector.Text = SurveyDateRange.ToString();
			}
			else
				comboSubsetTypesSelector.Text = DateTime.Now.ToShortDateString();
		}

		private void buttonAssetTypesAll1_Click(object sender, EventArgs e)
		{
			IncludeEstate.Checked = true; 
			IncludeBlock.Checked = true; 
			IncludeDwelling.Checked = true; 
			IncludeRoom.Checked = true;
		}

		private void buttonAssetTypesAll2_Click(object sender, EventArgs e)
		{
			IncludeSurveyed.Checked = true;
			IncludeCloned.Checked = true;
			IncludePartial.Checked = true;
			IncludeAddressOnly.Checked = true;
			IncludeEditedCopy.Checked = true;
		}

		/// <summary>
		/// Ticks every exclusion checkbox except ExcludeOther, which this handler clears.
		/// </summary>
		private void buttonAssetTypesExcludeAll_Click(object sender, EventArgs e)
		{
			ExcludeLeased.Checked = true;
			ExcludeSold.Checked = true;
			ExcludeDemolished.Checked = true;
			ExcludeTransfered.Checked = true;
			ExcludeExpired1.Checked = true;
			ExcludeExpired2.Checked = true;
			ExcludeOther.Checked = false;
		}

		#endregion

		#region FilterProperty

		/// <summary>
		/// For attribute kinds that take a name but no value: the value combo is emptied, disabled
		/// and labelled "Not applicable".
		/// </summary>
		private void AttributeTypeNonValue(object sender, EventArgs e)
		{
			RemoveTabs();

			comboAttributeTypeName.Items.Clear();
			comboAttributeTypeValue.Items.Clear();

			comboAttributeTypeValue.Text = "";
			comboAttributeTypeValue.Enabled = false;
			labelAttributeTypeValue.Text = "Not applicable";

			RadioButton button = (RadioButton)sender;

			// A radio drawn in any colour other than the system text colour gets no name entry:
			// the name combo is disabled and the handler stops here.
			if ((button).ForeColor != SystemColors.ControlText)
			{
				labelAttributeTypeName.Text = "Not applicable";
				comboAttributeTypeName.Enabled = false;
				return;
			}

			// Otherwise the name combo becomes free text: empty, editable, with no list.
			comboAttributeTypeName.Enabled = true;
			labelAttributeTypeName.Text = button.Text;

			comboAttributeTypeName.Items.Clear();

			comboAttributeTypeName.Text = "";
			comboAttributeTypeName.DropDownStyle = ComboBoxStyle.DropDown;

		}

		/// <summary>
		/// For attribute kinds that take both a name and a value; neither list is filled here.
		/// </summary>
		private void AttributeTypeValue(object sender, EventArgs e)
		{
			comboAttributeTypeName.Items.Clear();
			comboAttributeTypeValue.Items.Clear();

			RadioButton button = (RadioButton)sender;

			comboAttributeTypeName.Enabled = true;

			labelAttributeTypeName.Text = button.Text;

			// Buttons whose caption starts with "Component" ask for a material; all others ask for
			// a property value.
			if (button.Text.StartsWith("Component"))
				labelAttributeTypeValue.Text = "Material Name";
			else
				labelAttributeTypeValue.Text = "Property Value";

			// With the value combo enabled, comboAttributeTypeName_SelectedIndexChanged will load
			// values once a name is picked.
			comboAttributeTypeValue.Enabled = true;
			
		}

		/// <summary>
		/// For criteria that have their own tab: both general combos are blanked and disabled, and
		/// the matching tab is shown instead.
		/// </summary>
		private void AttributeTypeNewTabs(object sender, EventArgs e)
		{
			comboAttributeTypeName.Text = "";
			comboAttributeTypeName.Enabled = false;

			comboAttributeTypeValue.Text = "";
			comboAttributeTypeValue.Enabled = false;

			labelAttributeTypeName.Text = "Not applicable";
			labelAttributeTypeValue.Text = "Not applicable";

			RemoveTabs();

			RadioButton button = (RadioButton)sender;

			// The Tag picks the tab. "DH/WH" shows Decent Homes or WHQS by application mode, and
			// any other mode shows neither. "HHSRS", "EE" and "Fire" each show their own tab.
			if (button.Tag.ToString() == "DH/WH")
			{
				if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.DH2)
				{
					dynamicTabControl1.ShowOrHide(tabPageDecentHomes, true);
					dynamicTabControl1.SelectedTab = tabPageDecentHomes;
				}
				else if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
				{
					dynamicTabControl1.ShowOrHide(tabPageWHQS, true);
					dynamicTabControl1.SelectedTab = tabPageWHQS;
				}
			}
			else if (button.Tag.ToString() == "HHSRS")
			{
					dynamicTabControl1.ShowOrHide(tabPageHHSRS, true);
					dynamicTabControl1.SelectedTab = tabPageHHSRS;
			}
			else if (button.Tag.ToString() == "EE")
			{
				dynamicTabControl1.ShowOrHide(tabPageEnergy, true);
				dynamicTabControl1.SelectedTab = tabPageEnergy;
				// Energy categories are loaded only on first use; later clicks keep the list
				// already in the combo.
				if (comboEnergyCategory.Items.Count == 0)
				{
					DataTable dataTable = server.GetDataTable("SELECT QueryPageName FROM [Sap - Energy Survey - Pages] WHERE (QueryPage = 1) ORDER BY PageNumber");
					if (dataTable != null)
					{
						comboEnergyCategory.DropDownStyle = ComboBoxStyle.DropDownList;
						for (int i = 0; i < dataTable.Rows.Count; i++)
						{
							comboEnergyCategory.Items.Add(dataTable.Rows[i][0].ToString());
						}
					}
				}
			}
			else if (button.Tag.ToString() == "Fire")
			{
				dynamicTabControl1.ShowOrHide(tabPageFire, true);
				dynamicTabControl1.SelectedTab = tabPageFire;
			}
		}

		/// <summary>
		/// Name choice is a fixed Yes or No, with no value step.
		/// </summary>
		private void AttributeTypeYesNo(object sender, EventArgs e)
		{
			RemoveTabs();

			labelAttributeTypeValue.Text = "Not applicable";

			RadioButton button = (RadioButton)sender;

			labelAttributeTypeName.Text = button.Text;

			comboAttributeTypeValue.Enabled = false;

			comboAttributeTypeName.Items.Clear();

			comboAttributeTypeValue.DropDownStyle = ComboBoxStyle.DropDownList;

			comboAttributeTypeName.Items.Add("Yes");
			comboAttributeTypeName.Items.Add("No");

			// Selecting Yes fires the name change handler, which returns at once because the value
			// combo was just disabled.
			comboAttributeTypeName.SelectedIndex = 0;
		}

		/// <summary>
		/// Lists specialist survey types as names; there is no value step.
		/// </summary>
		private void AttributeTypeSpecialistSurvey(object sender, EventArgs e)
		{
			RemoveTabs();
			RadioButton button = (RadioButton)sender;

			labelAttributeTypeName.Text = button.Text;

			comboAttributeTypeName.Items.Clear();

			comboAttributeTypeName.DropDownStyle	= ComboBoxStyle.DropDownList;

			comboAttributeTypeName.Enabled			= true;

			labelAttributeTypeValue.Text			= "Not applicable";
			comboAttributeTypeValue.Enabled			= false;
			comboAttributeTypeValue.DropDownStyle   = ComboBoxStyle.DropDown;

			comboAttributeTypeValue.Text = "";

			DataTable dataTable = server.GetDataTable("SELECT [Specialist] FROM [Lookup - Specialist Surveys - 2] ORDER BY [Specialist]");
			if (dataTable != null)
			{
				for (int i = 0; i < dataTable.Rows.Count; i++)
				{
					comboAttributeTypeName.Items.Add(dataTable.Rows[i][0].ToString());
				}

				if (comboAttributeTypeName.Items.Count > 0)
					comboAttributeTypeName.SelectedIndex = 0;
			}
		}

		/// <summary>
		/// Offers the user's past subset search strings as editable names, newest first.
		/// </summary>
		private void AttributeTypeSearchHistory(object sender, EventArgs e)
		{
			RemoveTabs();

			comboAttributeTypeName.Items.Clear();

			comboAttributeTypeName.Enabled = true;
			comboAttributeTypeName.DropDownStyle = ComboBoxStyle.DropDown;

			DataTable dataTable2 = server.GetDataTable("SELECT SearchString FROM [SEARCH LIST] WHERE (ProcName = 'PROPERTY DETAILS - SUBSET' AND UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "') ORDER BY Time DESC");

			if (dataTable2.Rows.Count > 0)
			{
				for (int i = 0; i < dataTable2.Rows.Count; i++)
				{
					comboAttributeTypeName.Items.Add(dataTable2.Rows[i][0].ToString());
				}

				if (comboAttributeTypeName.Items.Count > 0)
					comboAttributeTypeName.SelectedIndex = 0;
			}
		}

		/// <summary>
		/// Lists rate items as component names; the Tag decides whether a material value follows.
		/// </summary>
		private void AttributeTypeComponentName(object sender, EventArgs e)
		{
			RemoveTabs();
			
			labelAttributeTypeName.Text = "Component Name :";

			comboAttributeTypeName.Enabled = true;
					
			comboAttributeTypeName.Items.Clear();

			comboAttributeTypeName.DropDownStyle = ComboBoxStyle.DropDownList;

			RadioButton button = (RadioButton)sender;

			// A Tag marks a kind that has materials: it enables the value combo and supplies the
			// label, so a Tag X gives "X material name:". Without a Tag there is no value step.
			if (button.Tag != null)
			{
				comboAttributeTypeValue.Enabled = true;

				labelAttributeTypeValue.Text = button.Tag + " material name:";
			}
			else
			{
				comboAttributeTypeValue.Enabled = false;

				labelAttributeTypeValue.Text = "Not applicable";
			
				comboAttributeTypeValue.Text = "";
			}

			// The value combo is set up before the names are filled, so selecting index 0 triggers
			// the material lookup for the first component.
			DataTable dataTable = server.GetDataTable("SELECT DISTINCT [Item] FROM [Lookup - Rates Items] ORDER BY [Item]");

			if (dataTable != null)
			{
				for (int i = 0; i < dataTable.Rows.Count; i++)
				{
					comboAttributeTypeName.Items.Add(dataTable.Rows[i][0].ToString());
				}

				if (comboAttributeTypeName.Items.Count > 0)
					comboAttributeTypeName.SelectedIndex = 0;
			}
		}

		/// <summary>
		/// Fills the value list for the chosen name; the query depends on which attribute radio is
		/// checked.
		/// </summary>
		private void comboAttributeTypeName_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Stops when no value step applies (value combo disabled) or no name is chosen, so
			// handlers that disable the value combo can set names freely.
			if ((comboAttributeTypeValue.Enabled == false) || (comboAttributeTypeName.Text == ""))
				return;

			comboAttributeTypeValue.Items.Clear();

			// Starts as an empty table. If no branch below assigns a new one, or the Comments case
			// runs, the zero-row path clears the value text.
			DataTable dataTable = new DataTable();
			FormToolsDataTracking.FieldItem itemField;
			int i;


			// Materials for the chosen rate item, matched on RatesItemCode between the two lookup
			// tables.
			if ((radioAttributeTypeCurrentMaterials.Checked) || (radioAttributeTypeReplacementMaterials.Checked))
			{
				dataTable = server.GetDataTable("SELECT DISTINCT  [Lookup - Rates Header].Material FROM [Lookup - Rates Header] " +
					"INNER JOIN [Lookup - Rates Items] ON ([Lookup - Rates Header].RatesItemCode = [Lookup - Rates Items].RatesItemCode) " +
					"WHERE ([Lookup - Rates Items].Item = '" + SqlHelpers.SafeSqlLikeClauseLiteral(comboAttributeTypeName.Text) + "')");
			}
			else if (radioAttributeTypePropertyAttribute.Checked)
			{
				// Known values of the chosen property attribute, sorted; the combo stays editable,
				// so other values can still be typed.
				dataTable = server.GetDataTable("SELECT  [Lookup - Property - Values].Value " +
					"FROM [Lookup - Property - Attributes] INNER JOIN [Lookup - Property - Values] ON ([Lookup - Property - Attributes].AttributeCode = [Lookup - Property - Values].AttributeCode) " +
					"WHERE ([Lookup - Property - Attributes].Attribute = '" + SqlHelpers.SafeSqlLikeClauseLiteral(comboAttributeTypeName.Text) + "') ORDER BY [Lookup - Property - Values].Value");
			}
			else if (radioAttributeTypeEcohomesXB.Checked)
			{
				// This branch treats the selected name as a FieldItem; its DatabaseFieldName is
				// the Ecohomes column to read.
				itemField = (FormToolsDataTracking.FieldItem)comboAttributeTypeName.SelectedItem;

                switch (itemField.DatabaseFieldName)
				{
					// Comments are free text, so no list is loaded.
					case "Comments":
						comboAttributeTypeValue.DropDownStyle = ComboBoxStyle.DropDown;
						break;
					
					case "AssessmentDate":
					case "LastUpdatedDate":
						comboAttributeTypeValue.DropDownStyle = ComboBoxStyle.DropDown;
						// Style 103 turns dates into day/month/year strings, so the list shows
						// dates as text.
						dataTable = server.GetDataTable("SELECT distinct Convert(varchar, [" + itemField.DatabaseFieldName + "], 103) from [Surveys - Ecohomes]");
						break;
					default:
						comboAttributeTypeValue.DropDownStyle = ComboBoxStyle.DropDownList;
						dataTable = server.GetDataTable("SELECT distinct [" + itemField.DatabaseFieldName + "] from [Surveys - Ecohomes]");
						break;
				}
			}
		
			// A null result clears the text; a table with rows fills the list and preselects the
			// first value.
			if (dataTable != null)
			{
				comboAttributeTypeValue.Enabled = true;
				if (dataTable.Rows.Count > 0)
				{
					for (i = 0; i < dataTable.Rows.Count; i++)
					{
						comboAttributeTypeValue.Items.Add(dataTable.Rows[i][0].ToString());
					}

					if (comboAttributeTypeValue.Items.Count > 0)
						comboAttributeTypeValue.SelectedIndex = 0;

				} else
					comboAttributeTypeValue.Text = "";
			}
			else
				comboAttributeTypeValue.Text = "";
		}

		/// <summary>
		/// Names come from the attribute lookup in MenuOrder. The value combo is enabled and
		/// editable before the names are filled, so selecting index 0 loads that attribute's known
		/// values while still allowing a typed value.
		/// </summary>
		private void AttributeTypePropertyAttribute(object sender, EventArgs e)
		{
			RemoveTabs();

			labelAttributeTypeName.Text = "Property Attributes";

			comboAttributeTypeName.Items.Clear();
			comboAttributeTypeName.Enabled = true;
			comboAttributeTypeName.DropDownStyle = ComboBoxStyle.DropDownList;

			labelAttributeTypeValue.Text = "Property Value";
			comboAttributeTypeValue.Items.Clear();
			comboAttributeTypeValue.Text = "";
			comboAttributeTypeValue.Enabled = true;
			comboAttributeTypeValue.DropDownStyle = ComboBoxStyle.DropDown;

			DataTable dataTable = server.GetDataTable("SELECT [Attribute] FROM [LOOKUP - PROPERTY - ATTRIBUTES] ORDER BY MenuOrder");
			
			if (dataTable != null)
			{
				for (int i = 0; i < dataTable.Rows.Count; i++)
				{
					comboAttributeTypeName.Items.Add(dataTable.Rows[i][0].ToString());
				}

				if (comboAttributeTypeName.Items.Count > 0)
					comboAttributeTypeName.SelectedIndex = 0;
			}
		}
		#endregion

		#region Energy
		/// <summary>
		/// A category change reloads its attribute rows into energy_attributes and resets the
		/// attribute choice.
		/// </summary>
		private void comboEnergyCategory_SelectedIndexChanged(object sender, EventArgs e)
		{
			energy_attributes = server.GetDataTable("SELECT  [Sap Reports - Query Attributes].AttributeName, [Sap Reports - Query Attributes].FieldName, [Sap Reports - Query Attributes].FieldType " +
				"FROM [Sap - Energy Survey - Pages] INNER JOIN [Sap Reports - Query Attributes] ON ([Sap - Energy Survey - Pages].PageNumber = [Sap Reports - Query Attributes].PageNumber) " +
				"WHERE ([Sap - Energy Survey - Pages].QueryPageName = '" + SqlHelpers.SafeSqlLiteral(comboEnergyCategory.Text) + "') ORDER BY [Sap - Energy Survey - Pages].PageNumber");

			comboEnergyAttribute.Items.Clear();
			comboEnergyAttribute.Text = "";
			comboEnergyAttribute.Enabled = true;

			for (int i = 0; i < energy_attributes.Rows.Count; i++)
				comboEnergyAttribute.Items.Add(energy_attributes.Rows[i][0].ToString());

			// Comparison stays disabled until an attribute is picked, because its operators depend
			// on the attribute's field type.
			comboEnergyComparison.Enabled = false;
		}

		private void comboEnergyAttribute_SelectedIndexChanged(object sender, EventArgs e)
		{
			comboEnergyComparison.Enabled = true;
			comboEnergyComparison.Items.Clear();
			comboEnergyComparison.Text = "";

			// Reads the field type of the chosen attribute within the chosen category; TOP 1 takes
			// the first row if names repeat.
			string type = server.GetDataRow("SELECT TOP 1 [Sap Reports - Query Attributes].FieldType FROM [Sap - Energy Survey - Pages] " +
				"INNER JOIN [Sap Reports - Query Attributes] ON ([Sap - Energy Survey - Pages].PageNumber = [Sap Reports - Query Attributes].PageNumber) " +
				"WHERE ([Sap - Energy Survey - Pages].QueryPageName = '" + SqlHelpers.SafeSqlLiteral(comboEnergyCategory.Text) + "') AND " +
				"([Sap Reports - Query Attributes].AttributeName = '" + SqlHelpers.SafeSqlLiteral(comboEnergyAttribute.Text) + "')")[0].ToString();

			// Date and Number get all nine operators, including Between; Boolean gets only
			// equality; any other type gets equality and the two Contains options.
			switch (type)
			{
				case "Date":
				case "Number":
					comboEnergyComparison.Items.AddRange(new object[] { "Equal To", "Not Equal To", "Less Than", "Greater Than", "Less Than or Equal To", "Greater Than or Equal To", "Between", "Contains", "Not Contains" });
					break;
				case "Boolean":
					comboEnergyComparison.Items.AddRange(new object[] { "Equal To", "Not Equal To" });
					break;
				default:
					comboEnergyComparison.Items.AddRange(new object[] { "Equal To", "Not Equal To", "Contains", "Not Contains" });
					break;
			}
		}

		/// <summary>
		/// Every choice shows the value combo; only Between also shows the second bound
		/// (comboEnergyAnd) and its label6.
		/// </summary>
		private void comboEnergyComparison_SelectedIndexChanged(object sender, EventArgs e)
		{
			comboEnergyValue.Visible = true;

			if (comboEnergyComparison.Text == "Between")
			{
				comboEnergyAnd.Visible = true;
				label6.Visible = true;
			}
			else
			{
				if (comboEnergyAnd.Visible)
				{
					comboEnergyAnd.Visible = false;
					label6.Visible = false;
				}
			}
		}
		#endregion

		#region SAP

		/// <summary>
		/// Offers a fixed list of six RdSAP survey types with no query. The value step is off, so
		/// selecting index 0 fires no value lookup.
		/// </summary>
		private void radioSAPCloneType_Click(object sender, EventArgs e)
		{
			RemoveTabs();

			comboAttributeTypeName.Items.Clear();
			comboAttributeTypeValue.Items.Clear();

			comboAttributeTypeValue.Text = "";
			comboAttributeTypeValue.Enabled = false;

			labelAttributeTypeValue.Text = "Not Applicable";
			comboAttributeTypeName.Enabled = true;
			labelAttributeTypeName.Text = "RdSAP Survey Type";

			comboAttributeTypeName.Items.Clear();
			comboAttributeTypeName.Items.AddRange("Lodged;UnLodged;Cloned;Converted;Lodged & Updated;Unknown".Split(';'));

			comboAttributeTypeName.SelectedIndex = 0;
			comboAttributeTypeName.DropDownStyle = ComboBoxStyle.DropDownList;
		}

		#endregion

		#region DecentHomes_2

		/// <summary>
		/// The Decent Homes type controls which of the group, attribute and value combos apply.
		/// </summary>
		private void comboDH2Type_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Overall compliance needs no group or attribute, so both become disabled
			// placeholders.
			if (DHType.Text == "Decent Homes Compliance")
			{
				DHGroup.DropDownStyle = ComboBoxStyle.DropDown;
				DHGroup.Text = "Not Applicable";
				DHGroup.Enabled = false;
				DHAttribute.DropDownStyle = ComboBoxStyle.DropDown;
				DHAttribute.Text = "Not Applicable";
				DHAttribute.Enabled = false;
			}
			else if (DHType.Text == "Criteria Compliance")
			{
				// Criteria Compliance uses a fixed group list; the attribute stays off because
				// only the group is chosen.
				DHGroup.Items.Clear();
				DHGroup.DropDownStyle = ComboBoxStyle.DropDownList;
				DHGroup.Items.AddRange("State of Repair;Modern Facilities and Services;Thermal Comfort;Obsolete Fitness Standard;".Split(';'));
				DHGroup.Enabled = true;
				DHAttribute.DropDownStyle = ComboBoxStyle.DropDown;
				DHAttribute.Text = "Not Applicable";
				DHAttribute.Enabled = false;
			}
			else
			{
				// Any other type lists groups from the costs table in menu order and enables both
				// lower combos; picking a group then fills the attributes.
				DHGroup.Items.Clear();

				DataTable item_group = server.GetDataTable("SELECT DISTINCT [Group], MenuOrder1 FROM [DECENT HOMES 2 - COSTS] ORDER BY MenuOrder1");

				for (int i = 0; i < item_group.Rows.Count; i++)
				{
					DataRow dataRow = item_group.Rows[i];
					DHGroup.Items.Add(dataRow["Group"].ToString());
				}

				DHGroup.DropDownStyle = ComboBoxStyle.DropDownList;
				DHAttribute.DropDownStyle = ComboBoxStyle.DropDownList;
				DHGroup.Enabled = true;
				DHAttribute.Enabled = true;
			}
		}

		/// <summary>
		/// Sets the attribute prompt from the group name, then loads that group's attributes in
		/// MenuOrder2. Groups not matched here fall back to "Requirement : ".
		/// </summary>
		private void DHGroup_SelectedIndexChanged(object sender, EventArgs e)
		{

			if (DHGroup.Text == "Obsolete Fitness Standard")
				DHAttributePrompt.Text = "Requirement : ";
			else if ((DHGroup.Text == "State of Repair - Key Components") || (DHGroup.Text == "State of Repair - Other Components"))
				DHAttributePrompt.Text = "Component Name : ";
			else if (DHGroup.Text == "Modern Facilities and Services")
				DHAttributePrompt.Text = "Facility : ";
			else if (DHGroup.Text == "Thermal Comfort")
				DHAttributePrompt.Text = "Heating and Insulation : ";
			else
				DHAttributePrompt.Text = "Requirement : ";

			DHAttribute.Items.Clear();

			DataTable item_attribute = server.GetDataTable("SELECT DISTINCT Attribute, MenuOrder2 FROM [Decent Homes 2 - Costs] WHERE ([Group] = '" + SqlHelpers.SafeSqlLiteral(DHGroup.Text) + "') ORDER BY MenuOrder2");

			for (int i = 0; i < item_attribute.Rows.Count; i++)
			{
				DataRow dataRow = item_attribute.Rows[i];
				DHAttribute.Items.Add(dataRow["Attribute"].ToString());
			}
		}

		/// <summary>
		/// Values come from the costs table only for Thermal Comfort outside Criteria Compliance,
		/// in MenuOrder3; every other combination offers just Compliant and Not Compliant.
		/// </summary>
		private void DHAttribute_SelectedIndexChanged(object sender, EventArgs e)
		{
			DHValue.Items.Clear();

			if ((DHGroup.Text == "Thermal Comfort") && (DHType.Text != "Criteria Compliance"))
			{
				DataTable item_value = server.GetDataTable("SELECT DISTINCT Value, MenuOrder3, [Group], Attribute FROM [DECENT HOMES 2 - COSTS] WHERE ([Group] = '" + SqlHelpers.SafeSqlLiteral(DHGroup.Text) + "' AND Attribute = '" + SqlHelpers.SafeSqlLiteral(DHAttribute.Text) + "') ORDER BY MenuOrder3");

				for (int i = 0; i < item_value.Rows.Count; i++)
				{
					DataRow dataRow = item_value.Rows[i];
					DHValue.Items.Add(dataRow["Value"].ToString());
				}
			}
			else
				DHValue.Items.AddRange("Compliant;Not Compliant".Split(';'));

		}
		#endregion
	}
}
