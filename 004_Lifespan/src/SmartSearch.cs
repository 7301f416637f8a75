/*
 * Lets the user search for a piece of text across several survey areas, then marks which areas
 * matched for each property in the shared address list held by
 * Lifespan.Core.Utilities.PropertyFilter. On load, the combo box is filled with the current user's
 * earlier search strings, and the Decent Homes box is relabelled in WHQS mode. Pressing Search
 * turns the text into one LIKE predicate and asks the builder method for each checked area for a
 * correlated subquery column. It then runs a single SELECT over [Surveys - Properties] using the
 * shared filter and order. Result rows are paired by position with
 * PropertyFilter.AddressItemArray, so the query must return exactly one row per list item, in the
 * same order. The tags in each item's third subitem are then starred where that area's column
 * holds a value, and the form closes itself after every search attempt.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using Lifespan.Common;

namespace Lifespan
{
	/// <summary>
	/// Small tool window whose checkboxes choose the areas to search; ModulesSelected keeps the
	/// Search button enabled only while at least one box is checked and the search text is not
	/// empty.
	/// </summary>
	public class SmartSearch : Form
	{
		/// <summary>
		/// Designer container; released in Dispose when it is not null.
		/// </summary>
		private IContainer components;

		private GroupBox groupBox2;

		private CheckBox ModuleAppliance;

		private CheckBox ModuleHHSRS;

		private CheckBox ModuleAsbestos;

		private CheckBox ModulePlannedMaintenance;

		private CheckBox ModuleSpecialistSurveys;

		private CheckBox ModuleDecentHomes;

		private CheckBox ModuleSurveyorsNotes;

		private CheckBox ModulePropertyAttribute;

		private Button buttonSearch;

		private ComboBox SearchString;

		private CheckBox ModulePropertyAddress;

		private Button buttonUnSelect;

		/// <summary>
		/// Connection used by the search, created when the form is constructed and separate from
		/// the one the load handler creates for the history list.
		/// </summary>
		private Lifespan.Common.SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();

		public SmartSearch()
		{
			this.InitializeComponent();
		}

		private void SmartSearch_Load(object sender, EventArgs e)
		{
			// In WHQS mode only the label changes here; buttonSearch_Click separately chooses
			// between the DecentHomes and WHQS subqueries.
			if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
			{
				this.ModuleDecentHomes.Text = "Welsh Housing Quality Standard";
			}
			try
			{
				Lifespan.Common.SQLServer sQLServer = Lifespan.Core.Utilities.CreateSqlServer();
				// Reads past search strings for this SQL user under the 'PROPERTY DETAILS -
				// SUBSET' procedure name, newest first, so the top of the drop-down is the most
				// recent search. The user name is passed through SafeSqlLiteral before it is
				// placed inside the quoted literal.
				DataTable dataTable = sQLServer.GetDataTable("SELECT SearchString FROM [SEARCH LIST] WHERE (ProcName = 'PROPERTY DETAILS - SUBSET' AND UserName = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "') ORDER BY Time DESC");
				// With no rows the drop-down simply stays empty.
				if (dataTable.Rows.Count > 0)
				{
					for (int i = 0; i < dataTable.Rows.Count; i++)
					{
						this.SearchString.Items.Add(dataTable.Rows[i][0].ToString());
					}
				}
			}
			catch (Exception exception)
			{
				// The exception is handed to HandleException and loading carries on, so the form
				// opens without a history list.
				Lifespan.Core.Utilities.HandleException("Could not populate smartsearch search list", exception);
			}
		}

		/// <summary>
		/// Builds the Ad column. For the current outer property row it returns PropertyCode when
		/// any lookup name (district, estate, block, archetype, analysis 1 to 4) or any address,
		/// consultant, surveyor or survey-type field matches, and NULL otherwise. where_field is
		/// appended straight after each column name, so it must be a complete predicate tail such
		/// as Like '%x%'. The trailing comma lets the caller join columns end to end.
		/// </summary>
		private string PropertyAddress(string where_field)
		{
			// [Z].PropertyCode=[Surveys - Properties].PropertyCode ties the subquery to the outer
			// row, so the outer query must select from [Surveys - Properties] without an alias.
			return "(SELECT top 1 [Z].[PropertyCode] FROM [Surveys - Properties] As Z WHERE ([Z].[DistrictCode] IN (SELECT [DistrictCode] FROM [Surveys - Districts] WHERE [DistrictName] " + where_field + ") OR [Z].[EstateCode] IN (SELECT [EstateCode] FROM [Surveys - Estates] WHERE [EstateName] " + where_field + ") OR [Z].[BlockCode] IN (SELECT [BlockCode] FROM [Surveys - Blocks] WHERE [BlockName] " + where_field + ") OR [Z].[ArchetypeCode] IN (SELECT [ArchetypeCode] FROM [Surveys - Archetypes] WHERE [ArchetypeName] " + where_field + ") OR [Z].[Analysis1Code] IN (SELECT [Analysis1Code] FROM [Surveys - Analysis 1] WHERE [Analysis1Name] " + where_field + ") OR [Z].[Analysis2Code] IN (SELECT [Analysis2Code] FROM [Surveys - Analysis 2] WHERE [Analysis2Name] " + where_field + ") OR [Z].[Analysis3Code] IN (SELECT [Analysis3Code] FROM [Surveys - Analysis 3] WHERE [Analysis3Name] " + where_field + ") OR [Z].[Analysis4Code] IN (SELECT [Analysis4Code] FROM [Surveys - Analysis 4] WHERE [Analysis4Name] " + where_field + ") OR [Z].[UPRN] " + where_field + " OR [Z].[Address1] " + where_field + " OR [Z].[Address2] " + where_field + " OR [Z].[Town] " + where_field + " OR [Z].[County] " + where_field + " OR [Z].[Postcode] " + where_field + " OR [Z].[ConsultantName] " + where_field + " OR [Z].[SurveyorName] " + where_field + " OR [Z].[SurveyType] " + where_field + " OR [Z].[CloneType] " + where_field + " OR [Z].[ClonedFromUPRN]" + where_field + ") AND [Z].PropertyCode=[Surveys - Properties].PropertyCode) As Ad,";
		}

		/// <summary>
		/// SN column: searches only the property's own Comments field and returns the outer row's
		/// PropertyCode when that row matches.
		/// </summary>
		private string SurveyorsNotes(string where_field)
		{
			return "(SELECT top 1 [Surveys - Properties].[PropertyCode] FROM [Surveys - Properties] As Z WHERE [Z].[Comments] " + where_field + " AND [Z].PropertyCode=[Surveys - Properties].PropertyCode) As SN,";
		}

		/// <summary>
		/// PA column: matches either the attribute name or its value in any attribute row of the
		/// property; top 1 keeps the subquery scalar when several rows match.
		/// </summary>
		private string PropertyAttributes(string where_field)
		{
			return "(select top 1 [Surveys - Property Attributes].[PropertyCode] from [Surveys - Property Attributes] where ([Surveys - Property Attributes].[Attribute] " + where_field + " OR [Surveys - Property Attributes].[Value] " + where_field + ") AND [Surveys - Properties].PropertyCode=[Surveys - Property Attributes].PropertyCode) As PA,";
		}

		/// <summary>
		/// DH column for DH2 mode: searches comments, override reason, dwelling type and the three
		/// DH4 fields of the Decent Homes 2 row.
		/// </summary>
		private string DecentHomes(string where_field)
		{
			return "(select top 1 [Surveys - Decent Homes 2].[PropertyCode] FROM [Surveys - Decent Homes 2] where ([Surveys - Decent Homes 2].[Comments] " + where_field + " OR [Surveys - Decent Homes 2].[CompliantOverrideReason] " + where_field + " OR [Surveys - Decent Homes 2].[DwellingType] " + where_field + " OR [Surveys - Decent Homes 2].[DH4_1] " + where_field + " OR [Surveys - Decent Homes 2].[DH4_2] " + where_field + " OR [Surveys - Decent Homes 2].[DH4_3] " + where_field + ") AND [Surveys - Properties].PropertyCode=[Surveys - Decent Homes 2].PropertyCode) As DH,";
		}

		/// <summary>
		/// Also aliased DH, so the result loop reads the same column whichever mode chose the
		/// subquery; only comments and override reason are searched.
		/// </summary>
		private string WHQS(string where_field)
		{
			return "(select top 1 [Surveys - WHQS].[PropertyCode] FROM [Surveys - WHQS] where ([Surveys - WHQS].[Comments] " + where_field + " OR [Surveys - WHQS].[CompliantOverrideReason] " + where_field + ") AND [Surveys - Properties].PropertyCode=[Surveys - WHQS].PropertyCode) As DH,";
		}

		/// <summary>
		/// SS column: matches the problem text or the specialist name of any specialist survey row
		/// for the property.
		/// </summary>
		private string SpecialistSurveys(string where_field)
		{
			return "(select top 1 [Surveys - Specialist Surveys].[PropertyCode] FROM [Surveys - Specialist Surveys] where ([Surveys - Specialist Surveys].[Problem] " + where_field + " OR [Surveys - Specialist Surveys].[Specialist] " + where_field + ") AND [Surveys - Properties].PropertyCode=[Surveys - Specialist Surveys].PropertyCode) As SS,";
		}

		/// <summary>
		/// PM column: matches the maintenance group name, rate item text or rate header material
		/// reached through inner joins. A maintenance row whose codes have no match in all three
		/// lookup tables therefore never counts as a hit.
		/// </summary>
		private string PlannedMaintenance(string where_field)
		{
			return "(select top 1 [Surveys - Maintenance - Header].[PropertyCode] FROM [Surveys - Maintenance - Header] INNER JOIN [Lookup - Rates Items] ON [Surveys - Maintenance - Header].[RatesItemCode] = [Lookup - Rates Items].[RatesItemCode] INNER JOIN [Lookup - Maintenance Groups] ON [Surveys - Maintenance - Header].MaintenanceGroupCode = [Lookup - Maintenance Groups].MaintenanceGroupCode INNER JOIN [Lookup - Rates Header] ON [Lookup - Rates Header].RatesHeaderCode = [Surveys - Maintenance - Header].RatesHeaderCode where ([Lookup - Maintenance Groups].MaintenanceGroup " + where_field + " OR [Lookup - Rates Items].Item " + where_field + " OR [Lookup - Rates Header].Material " + where_field + ") AND [Surveys - Properties].PropertyCode=[Surveys - Maintenance - Header].PropertyCode) AS PM,";
		}

		/// <summary>
		/// Asb column: searches the sample, location, element, action, description and comment
		/// fields of the property's asbestos header rows.
		/// </summary>
		private string Asbestos(string where_field)
		{
			return "(select top 1 [Surveys - Asbestos - Header].[PropertyCode] FROM [Surveys - Asbestos - Header] WHERE ([Surveys - Asbestos - Header].[SampleID] " + where_field + " OR [Surveys - Asbestos - Header].[SampleType] " + where_field + " OR [Surveys - Asbestos - Header].[SampleResults] " + where_field + " OR [Surveys - Asbestos - Header].[Location1] " + where_field + " OR [Surveys - Asbestos - Header].[Location2] " + where_field + " OR [Surveys - Asbestos - Header].[ElementType] " + where_field + " OR [Surveys - Asbestos - Header].[ActionRequired] " + where_field + " OR [Surveys - Asbestos - Header].[ActionTaken] " + where_field + " OR [Surveys - Asbestos - Header].[MAdescription1] " + where_field + " OR [Surveys - Asbestos - Header].[MAdescription2] " + where_field + " OR [Surveys - Asbestos - Header].[MAdescription3] " + where_field + " OR [Surveys - Asbestos - Header].[MAdescription4] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription1] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription2] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription3] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription4] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription5] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription6] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription7] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription8] " + where_field + " OR [Surveys - Asbestos - Header].[PAdescription9] " + where_field + " OR [Surveys - Asbestos - Header].[Comments] " + where_field + ") AND [Surveys - Asbestos - Header].PropertyCode=[Surveys - Properties].[PropertyCode]) As Asb,";
		}

		/// <summary>
		/// HH column: searches the HHSRS comment, override, dwelling and occupancy fields plus
		/// every R1_1Risk to R4_11Risk column listed; a single match is enough.
		/// </summary>
		private string HHSRS(string where_field)
		{
			return "(select top 1 [Surveys - HHSRS].[PropertyCode] FROM [Surveys - HHSRS] WHERE ([Surveys - HHSRS].[Comments] " + where_field + " OR [Surveys - HHSRS].[CompliantOverrideReason] " + where_field + " OR [Surveys - HHSRS].[DwellingType] " + where_field + " OR [Surveys - HHSRS].[Occupancy] " + where_field + " OR [Surveys - HHSRS].[R1_1Risk] " + where_field + " OR [Surveys - HHSRS].[R1_2Risk] " + where_field + " OR [Surveys - HHSRS].[R1_3Risk] " + where_field + " OR [Surveys - HHSRS].[R1_4Risk] " + where_field + " OR [Surveys - HHSRS].[R1_5Risk] " + where_field + " OR [Surveys - HHSRS].[R1_6Risk] " + where_field + " OR [Surveys - HHSRS].[R1_7Risk] " + where_field + " OR [Surveys - HHSRS].[R1_8Risk] " + where_field + " OR [Surveys - HHSRS].[R1_9Risk] " + where_field + " OR [Surveys - HHSRS].[R1_10Risk] " + where_field + " OR [Surveys - HHSRS].[R2_1Risk] " + where_field + " OR [Surveys - HHSRS].[R2_2Risk] " + where_field + " OR [Surveys - HHSRS].[R2_3Risk] " + where_field + " OR [Surveys - HHSRS].[R2_4Risk] " + where_field + " OR [Surveys - HHSRS].[R3_1Risk] " + where_field + " OR [Surveys - HHSRS].[R3_2Risk] " + where_field + " OR [Surveys - HHSRS].[R3_3Risk] " + where_field + " OR [Surveys - HHSRS].[R3_4Risk] " + where_field + " OR [Surveys - HHSRS].[R4_1Risk] " + where_field + " OR [Surveys - HHSRS].[R4_2Risk] " + where_field + " OR [Surveys - HHSRS].[R4_3Risk] " + where_field + " OR [Surveys - HHSRS].[R4_4Risk] " + where_field + " OR [Surveys - HHSRS].[R4_5Risk] " + where_field + " OR [Surveys - HHSRS].[R4_6Risk] " + where_field + " OR [Surveys - HHSRS].[R4_7Risk] " + where_field + " OR [Surveys - HHSRS].[R4_8Risk] " + where_field + " OR [Surveys - HHSRS].[R4_9Risk] " + where_field + " OR [Surveys - HHSRS].[R4_10Risk] " + where_field + " OR [Surveys - HHSRS].[R4_11Risk] " + where_field + ") AND [Surveys - HHSRS].[PropertyCode] = [Surveys - Properties].[PropertyCode]) As HH,";
		}

		/// <summary>
		/// Appl column: searches identifiers, make and model, fuel and system types, file names,
		/// comments and each numbered set of servicing columns of the property's appliances.
		/// </summary>
		private string Appliance(string where_field)
		{
			return "(select top 1 [Surveys - Appliances].[PropertyCode] from [Surveys - Appliances] where ([Surveys - Appliances].[ApplianceID] " + where_field + " OR [Surveys - Appliances].[FuelType] " + where_field + " OR [Surveys - Appliances].[Appliance] " + where_field + " OR [Surveys - Appliances].[ApplianceType] " + where_field + " OR [Surveys - Appliances].[Location1] " + where_field + " OR [Surveys - Appliances].[Location2] " + where_field + " OR [Surveys - Appliances].[BrandName] " + where_field + " OR [Surveys - Appliances].[ModelName] " + where_field + " OR [Surveys - Appliances].[Version] " + where_field + " OR [Surveys - Appliances].[SystemType] " + where_field + " OR [Surveys - Appliances].[FlueType] " + where_field + " OR [Surveys - Appliances].[ValveType] " + where_field + " OR [Surveys - Appliances].[InstalledBy] " + where_field + " OR [Surveys - Appliances].[WarrantyPeriod] " + where_field + " OR [Surveys - Appliances].[ServicedByCompanyName] " + where_field + " OR [Surveys - Appliances].[ServicedByEngineerName] " + where_field + " OR [Surveys - Appliances].[ServicedByCertificateNumber] " + where_field + " OR [Surveys - Appliances].[ActionRequired] " + where_field + " OR [Surveys - Appliances].[ActionTaken] " + where_field + " OR [Surveys - Appliances].[PhotoFilename] " + where_field + " OR [Surveys - Appliances].[CertificateFilename] " + where_field + " OR [Surveys - Appliances].[WarrantyFilename] " + where_field + " OR [Surveys - Appliances].[ServiceComments] " + where_field + " OR [Surveys - Appliances].[AccessComments] " + where_field + " OR [Surveys - Appliances].[ServicedByCompanyName2] " + where_field + " OR [Surveys - Appliances].[ServicedByEngineerName2] " + where_field + " OR [Surveys - Appliances].[ServicedByCertificateNumber2] " + where_field + " OR [Surveys - Appliances].[ActionRequired2] " + where_field + " OR [Surveys - Appliances].[ServicedByCompanyName3] " + where_field + " OR [Surveys - Appliances].[ServicedByEngineerName3] " + where_field + " OR [Surveys - Appliances].[ServicedByCertificateNumber3] " + where_field + " OR [Surveys - Appliances].[ActionRequired3] " + where_field + " OR [Surveys - Appliances].[ServicedByCompanyName4] " + where_field + " OR [Surveys - Appliances].[ServicedByEngineerName4] " + where_field + " OR [Surveys - Appliances].[ServicedByCertificateNumber4] " + where_field + " OR [Surveys - Appliances].[ActionRequired4] " + where_field + " OR [Surveys - Appliances].[ServicedByCompanyName5] " + where_field + " OR [Surveys - Appliances].[ServicedByEngineerName5] " + where_field + " OR [Surveys - Appliances].[ServicedByCertificateNumber5] " + where_field + " OR [Surveys - Appliances].[ActionRequired5] " + where_field + ") AND  [Surveys - Appliances].[PropertyCode]=[Surveys - Properties].[PropertyCode]) As Appl,";
		}

		/// <summary>
		/// Builds, runs and applies the search. It is only reachable while the button is enabled,
		/// meaning at least one box is checked, so at least one subquery column exists before the
		/// trailing comma is removed.
		/// </summary>
		private void buttonSearch_Click(object sender, EventArgs e)
		{
			// The text is escaped for a LIKE pattern and wrapped in % wildcards. Typing Flat gives
			// Like '%Flat%', which each builder appends after its column names.
			string where_field = "Like '%" + Lifespan.Common.SqlHelpers.SafeSqlLikeClauseLiteral(this.SearchString.Text) + "%'";
			string text = "select ";
			if (this.ModulePropertyAddress.Checked)
			{
				text += this.PropertyAddress(where_field);
			}
			if (this.ModulePropertyAttribute.Checked)
			{
				text += this.PropertyAttributes(where_field);
			}
			if (this.ModuleSurveyorsNotes.Checked)
			{
				text += this.SurveyorsNotes(where_field);
			}
			// The single Decent Homes box uses the DH2 subquery only in DH2 mode; any other mode
			// gets the WHQS one.
			if (this.ModuleDecentHomes.Checked)
			{
				if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.DH2)
				{
					text += this.DecentHomes(where_field);
				}
				else
				{
					text += this.WHQS(where_field);
				}
			}
			if (this.ModuleSpecialistSurveys.Checked)
			{
				text += this.SpecialistSurveys(where_field);
			}
			if (this.ModulePlannedMaintenance.Checked)
			{
				text += this.PlannedMaintenance(where_field);
			}
			if (this.ModuleAsbestos.Checked)
			{
				text += this.Asbestos(where_field);
			}
			if (this.ModuleHHSRS.Checked)
			{
				text += this.HHSRS(where_field);
			}
			if (this.ModuleAppliance.Checked)
			{
				text += this.Appliance(where_field);
			}
			// Drops the comma left by the last column, so '...As PA,' becomes '...As PA'.
			text = text.Remove(text.Length - 1, 1);
			// The row filter and order come from PropertyFilter, and the loop below relies on them
			// to pair each result row with the address list item at the same position.
			text = text + " from [Surveys - Properties] " + Lifespan.Core.Utilities.PropertyFilter.Build().sql + Lifespan.Core.Utilities.PropertyFilter.Build().OrderBy;
			try
			{
				Cursor.Current = Cursors.WaitCursor;
				DataTable dataTable = this.server.GetDataTable(text);
				// A count mismatch means pairing by position cannot be relied on. The user is told
				// to refresh, and the form closes without changing any item; the finally block
				// still resets the cursor.
				if (Lifespan.Core.Utilities.PropertyFilter.AddressItemArray.Length != dataTable.Rows.Count)
				{
					MessageBox.Show("Inconsistant search results returned, please refresh the address search list and re-run your search again", "Unexpected address count", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					this.Close();
					return;
				}
				// Index of the result row belonging to the current list item.
				int num = 0;
				ListViewItem[] addressItemArray = Lifespan.Core.Utilities.PropertyFilter.AddressItemArray;
				for (int i = 0; i < addressItemArray.Length; i++)
				{
					ListViewItem listViewItem = addressItemArray[i];
					DataRow dataRow = dataTable.Rows[num];
					// Stars from earlier searches are stripped first, and a space is appended so
					// the last tag also matches the 'XX ' patterns. Example: 'Ad* PA SN' becomes
					// 'Ad PA SN '; a PA match turns it into 'Ad PA* SN '; removing the final space
					// gives 'Ad PA* SN'.
					string text2 = listViewItem.SubItems[2].Text.Replace("*", "") + " ";
					// The checkbox test comes first because unchecked areas have no column in the
					// result, and reading a missing DataRow column throws.
					if (this.ModulePropertyAddress.Checked && ConvertAdapter.ToString(dataRow["Ad"]) != "")
					{
						text2 = text2.Replace("Ad ", "Ad* ");
					}
					if (this.ModulePropertyAttribute.Checked && ConvertAdapter.ToString(dataRow["PA"]) != "")
					{
						text2 = text2.Replace("PA ", "PA* ");
					}
					if (this.ModuleSurveyorsNotes.Checked && ConvertAdapter.ToString(dataRow["SN"]) != "")
					{
						text2 = text2.Replace("SN ", "SN* ");
					}
					if (this.ModuleDecentHomes.Checked && ConvertAdapter.ToString(dataRow["DH"]) != "")
					{
						text2 = text2.Replace("DH ", "DH* ");
					}
					if (this.ModuleSpecialistSurveys.Checked && ConvertAdapter.ToString(dataRow["SS"]) != "")
					{
						text2 = text2.Replace("SS ", "SS* ");
					}
					if (this.ModulePlannedMaintenance.Checked && ConvertAdapter.ToString(dataRow["PM"]) != "")
					{
						text2 = text2.Replace("PM ", "PM* ");
					}
					if (this.ModuleAsbestos.Checked && ConvertAdapter.ToString(dataRow["Asb"]) != "")
					{
						text2 = text2.Replace("Asb ", "Asb* ");
					}
					if (this.ModuleHHSRS.Checked && ConvertAdapter.ToString(dataRow["HH"]) != "")
					{
						text2 = text2.Replace("HH ", "HH* ");
					}
					// Appl is tested for null and DBNull directly rather than through
					// ConvertAdapter.ToString; any other value counts as a match.
					if (this.ModuleAppliance.Checked && dataRow["Appl"] != null && dataRow["Appl"] != DBNull.Value)
					{
						text2 = text2.Replace("Appl ", "Appl* ");
					}
					// Removes the space appended above before the text is written back to the list
					// item.
					text2 = text2.Remove(text2.Length - 1, 1);
					listViewItem.SubItems[2].Text = text2;
					num++;
				}
			}
			catch (Exception exception)
			{
				// The SQL text that was run is included in the message handed to HandleException.
				Lifespan.Core.Utilities.HandleException("Could not perform smartsearch " + text, exception);
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
			// Closes the form after success or a handled failure; the count-mismatch path has
			// already closed it and returned.
			this.Close();
		}

		/// <summary>
		/// Shared handler for every checkbox's CheckedChanged and the combo box's TextChanged. It
		/// recomputes the button state from the current values instead of toggling it, so the order
		/// in which events arrive does not matter.
		/// </summary>
		private void ModulesSelected(object sender, EventArgs e)
		{
			this.buttonSearch.Enabled = ((this.ModulePropertyAddress.Checked || this.ModulePropertyAttribute.Checked || this.ModuleSurveyorsNotes.Checked || this.ModuleDecentHomes.Checked || this.ModuleSpecialistSurveys.Checked || this.ModulePlannedMaintenance.Checked || this.ModuleAsbestos.Checked || this.ModuleHHSRS.Checked || this.ModuleAppliance.Checked) && !string.IsNullOrEmpty(this.SearchString.Text));
		}

		/// <summary>
		/// Toggles all boxes together, using the button caption as the state. The address box is
		/// set first and every other box copies it; each assignment raises CheckedChanged, so the
		/// Search button is re-evaluated along the way.
		/// </summary>
		private void buttonUnSelect_Click(object sender, EventArgs e)
		{
			if (this.buttonUnSelect.Text == "Unselect ALL")
			{
				this.ModulePropertyAddress.Checked = false;
				this.buttonUnSelect.Text = "Select ALL";
			}
			else
			{
				this.ModulePropertyAddress.Checked = true;
				this.buttonUnSelect.Text = "Unselect ALL";
			}
			this.ModulePropertyAttribute.Checked = this.ModulePropertyAddress.Checked;
			this.ModuleSurveyorsNotes.Checked = this.ModulePropertyAddress.Checked;
			this.ModuleDecentHomes.Checked = this.ModulePropertyAddress.Checked;
			this.ModuleSpecialistSurveys.Checked = this.ModulePropertyAddress.Checked;
			this.ModulePlannedMaintenance.Checked = this.ModulePropertyAddress.Checked;
			this.ModuleAsbestos.Checked = this.ModulePropertyAddress.Checked;
			this.ModuleHHSRS.Checked = this.ModulePropertyAddress.Checked;
			this.ModuleAppliance.Checked = this.ModulePropertyAddress.Checked;
		}

		/// <summary>
		/// Releases the designer container, then lets the base form finish its own cleanup.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Designer layout: every area box starts checked, the Search button starts disabled until
		/// text is entered, and ModulesSelected is wired to each box and to the search text.
		/// </summary>
		private void InitializeComponent()
		{
			ComponentResourceManager componentResourceManager = new ComponentResourceManager(typeof(SmartSearch));
			this.groupBox2 = new GroupBox();
			this.ModuleAppliance = new CheckBox();
			this.ModuleHHSRS = new CheckBox();
			this.ModuleAsbestos = new CheckBox();
			this.ModulePlannedMaintenance = new CheckBox();
			this.ModuleSpecialistSurveys = new CheckBox();
			this.ModuleDecentHomes = new CheckBox();
			this.ModuleSurveyorsNotes = new CheckBox();
			this.ModulePropertyAttribute = new CheckBox();
			this.buttonSearch = new Button();
			this.SearchString = new ComboBox();
			this.ModulePropertyAddress = new CheckBox();
			this.buttonUnSelect = new Button();
			this.groupBox2.SuspendLayout();
			base.SuspendLayout();
			this.groupBox2.Anchor = (AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right);
			this.groupBox2.Controls.Add(this.ModulePropertyAddress);
			this.groupBox2.Controls.Add(this.ModuleAppliance);
			this.groupBox2.Controls.Add(this.ModuleHHSRS);
			this.groupBox2.Controls.Add(this.ModuleAsbestos);
			this.groupBox2.Controls.Add(this.ModulePlannedMaintenance);
			this.groupBox2.Controls.Add(this.ModuleSpecialistSurveys);
			this.groupBox2.Controls.Add(this.ModuleDecentHomes);
			this.groupBox2.Controls.Add(this.ModuleSurveyorsNotes);
			this.groupBox2.Controls.Add(this.ModulePropertyAttribute);
			this.groupBox2.Location = new System.Drawing.Point(12, 78);
			this.groupBox2.Name = "groupBox2";
			this.groupBox2.Size = new System.Drawing.Size(188, 234);
			this.groupBox2.TabIndex = 2;
			this.groupBox2.TabStop = false;
			this.groupBox2.Text = "Component Type";
			this.ModuleAppliance.AutoSize = true;
			this.ModuleAppliance.Checked = true;
			this.ModuleAppliance.CheckState = CheckState.Checked;
			this.ModuleAppliance.Location = new System.Drawing.Point(6, 202);
			this.ModuleAppliance.Name = "ModuleAppliance";
			this.ModuleAppliance.Size = new System.Drawing.Size(73, 17);
			this.ModuleAppliance.TabIndex = 10;
			this.ModuleAppliance.Text = "Appliance";
			this.ModuleAppliance.UseVisualStyleBackColor = true;
			this.ModuleAppliance.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.ModuleHHSRS.AutoSize = true;
			this.ModuleHHSRS.Checked = true;
			this.ModuleHHSRS.CheckState = CheckState.Checked;
			this.ModuleHHSRS.Location = new System.Drawing.Point(6, 179);
			this.ModuleHHSRS.Name = "ModuleHHSRS";
			this.ModuleHHSRS.Size = new System.Drawing.Size(64, 17);
			this.ModuleHHSRS.TabIndex = 9;
			this.ModuleHHSRS.Text = "HHSRS";
			this.ModuleHHSRS.UseVisualStyleBackColor = true;
			this.ModuleHHSRS.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.ModuleAsbestos.AutoSize = true;
			this.ModuleAsbestos.Checked = true;
			this.ModuleAsbestos.CheckState = CheckState.Checked;
			this.ModuleAsbestos.Location = new System.Drawing.Point(6, 156);
			this.ModuleAsbestos.Name = "ModuleAsbestos";
			this.ModuleAsbestos.Size = new System.Drawing.Size(69, 17);
			this.ModuleAsbestos.TabIndex = 8;
			this.ModuleAsbestos.Text = "Asbestos";
			this.ModuleAsbestos.UseVisualStyleBackColor = true;
			this.ModuleAsbestos.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.ModulePlannedMaintenance.AutoSize = true;
			this.ModulePlannedMaintenance.Checked = true;
			this.ModulePlannedMaintenance.CheckState = CheckState.Checked;
			this.ModulePlannedMaintenance.Location = new System.Drawing.Point(6, 133);
			this.ModulePlannedMaintenance.Name = "ModulePlannedMaintenance";
			this.ModulePlannedMaintenance.Size = new System.Drawing.Size(130, 17);
			this.ModulePlannedMaintenance.TabIndex = 5;
			this.ModulePlannedMaintenance.Text = "Planned Maintenance";
			this.ModulePlannedMaintenance.UseVisualStyleBackColor = true;
			this.ModulePlannedMaintenance.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.ModuleSpecialistSurveys.AutoSize = true;
			this.ModuleSpecialistSurveys.Checked = true;
			this.ModuleSpecialistSurveys.CheckState = CheckState.Checked;
			this.ModuleSpecialistSurveys.Location = new System.Drawing.Point(6, 110);
			this.ModuleSpecialistSurveys.Name = "ModuleSpecialistSurveys";
			this.ModuleSpecialistSurveys.Size = new System.Drawing.Size(112, 17);
			this.ModuleSpecialistSurveys.TabIndex = 4;
			this.ModuleSpecialistSurveys.Text = "Specialist Surveys";
			this.ModuleSpecialistSurveys.UseVisualStyleBackColor = true;
			this.ModuleSpecialistSurveys.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.ModuleDecentHomes.AutoSize = true;
			this.ModuleDecentHomes.Checked = true;
			this.ModuleDecentHomes.CheckState = CheckState.Checked;
			this.ModuleDecentHomes.Location = new System.Drawing.Point(6, 87);
			this.ModuleDecentHomes.Name = "ModuleDecentHomes";
			this.ModuleDecentHomes.Size = new System.Drawing.Size(97, 17);
			this.ModuleDecentHomes.TabIndex = 2;
			this.ModuleDecentHomes.Text = "Decent Homes";
			this.ModuleDecentHomes.UseVisualStyleBackColor = true;
			this.ModuleDecentHomes.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.ModuleSurveyorsNotes.AutoSize = true;
			this.ModuleSurveyorsNotes.Checked = true;
			this.ModuleSurveyorsNotes.CheckState = CheckState.Checked;
			this.ModuleSurveyorsNotes.Location = new System.Drawing.Point(6, 64);
			this.ModuleSurveyorsNotes.Name = "ModuleSurveyorsNotes";
			this.ModuleSurveyorsNotes.Size = new System.Drawing.Size(104, 17);
			this.ModuleSurveyorsNotes.TabIndex = 1;
			this.ModuleSurveyorsNotes.Text = "Surveyors Notes";
			this.ModuleSurveyorsNotes.UseVisualStyleBackColor = true;
			this.ModuleSurveyorsNotes.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.ModulePropertyAttribute.AutoSize = true;
			this.ModulePropertyAttribute.Checked = true;
			this.ModulePropertyAttribute.CheckState = CheckState.Checked;
			this.ModulePropertyAttribute.Location = new System.Drawing.Point(6, 41);
			this.ModulePropertyAttribute.Name = "ModulePropertyAttribute";
			this.ModulePropertyAttribute.Size = new System.Drawing.Size(107, 17);
			this.ModulePropertyAttribute.TabIndex = 0;
			this.ModulePropertyAttribute.Text = "Property Attribute";
			this.ModulePropertyAttribute.UseVisualStyleBackColor = true;
			this.ModulePropertyAttribute.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.buttonSearch.Anchor = (AnchorStyles.Top | AnchorStyles.Right);
			this.buttonSearch.Enabled = false;
			this.buttonSearch.Location = new System.Drawing.Point(130, 39);
			this.buttonSearch.Name = "buttonSearch";
			this.buttonSearch.Size = new System.Drawing.Size(75, 25);
			this.buttonSearch.TabIndex = 3;
			this.buttonSearch.Text = "Search";
			this.buttonSearch.UseVisualStyleBackColor = true;
			this.buttonSearch.Click += new EventHandler(this.buttonSearch_Click);
			this.SearchString.Anchor = (AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right);
			this.SearchString.FormattingEnabled = true;
			this.SearchString.Location = new System.Drawing.Point(12, 12);
			this.SearchString.Name = "SearchString";
			this.SearchString.Size = new System.Drawing.Size(193, 21);
			this.SearchString.TabIndex = 4;
			this.SearchString.TextChanged += new EventHandler(this.ModulesSelected);
			this.ModulePropertyAddress.AutoSize = true;
			this.ModulePropertyAddress.Checked = true;
			this.ModulePropertyAddress.CheckState = CheckState.Checked;
			this.ModulePropertyAddress.Location = new System.Drawing.Point(6, 18);
			this.ModulePropertyAddress.Name = "ModulePropertyAddress";
			this.ModulePropertyAddress.Size = new System.Drawing.Size(106, 17);
			this.ModulePropertyAddress.TabIndex = 11;
			this.ModulePropertyAddress.Text = "Property Address";
			this.ModulePropertyAddress.UseVisualStyleBackColor = true;
			this.ModulePropertyAddress.CheckedChanged += new EventHandler(this.ModulesSelected);
			this.buttonUnSelect.Location = new System.Drawing.Point(12, 39);
			this.buttonUnSelect.Name = "buttonUnSelect";
			this.buttonUnSelect.Size = new System.Drawing.Size(100, 25);
			this.buttonUnSelect.TabIndex = 5;
			this.buttonUnSelect.Text = "Unselect ALL";
			this.buttonUnSelect.UseVisualStyleBackColor = true;
			this.buttonUnSelect.Click += new EventHandler(this.buttonUnSelect_Click);
			base.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			base.AutoScaleMode = AutoScaleMode.Font;
			base.ClientSize = new System.Drawing.Size(212, 320);
			base.Controls.Add(this.buttonUnSelect);
			base.Controls.Add(this.SearchString);
			base.Controls.Add(this.buttonSearch);
			base.Controls.Add(this.groupBox2);
			base.Icon = Lifespan.Properties.Resources.LifespanHousing;
			base.MaximizeBox = false;
			base.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(220, 354);
			base.Name = "SmartSearch";
			this.Text = "SmartSearch";
			base.Load += new EventHandler(this.SmartSearch_Load);
			this.groupBox2.ResumeLayout(false);
			this.groupBox2.PerformLayout();
			base.ResumeLayout(false);
		}
	}
}
