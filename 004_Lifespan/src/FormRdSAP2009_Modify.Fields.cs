using System;
using RdSAP2009;

namespace Lifespan
{
	public partial class FormRdSAP2009_Modify
	{
		/// <summary>The RdSAP 2009 calculation and its helpers (001).</summary>
		private RdSAP2009Calculations objSAP = new RdSAP2009Calculations();
		private SAP2009General objGeneral = new SAP2009General();

		/// <summary>When true, the intermediate calculation documents are written as well.</summary>
		private bool fTestVersion = false;

		/// <summary>Versions of the product and ED (improvement measures) databases stamped on the survey (Form_Load).</summary>
		private string strSelectedProductDatabaseVersion = string.Empty;
		private DateTime? dtSelectedProductDatabaseDate = null;
		private string strSelectedEDVersion = string.Empty;
		private DateTime? dtSelectedEDDate = null;

		/// <summary>
		/// Further water heating exclusion flags (see fExcludeNone): each marks one hot water source
		/// (a "2" suffix: from main heating system 2) that must not be offered.
		/// </summary>
		private bool fExcludeCPSU = false;
		private bool fExcludeCPSU2 = false;
		private bool fExcludeCogen = false;
		private bool fExcludeCogen2 = false;
		private bool fExcludeCombi = false;
		private bool fExcludeCombi2 = false;
		private bool fExcludeCommunityScheme = false;
		private bool fExcludeElectricCPSU = false;
		private bool fExcludeElectricCPSU2 = false;
		private bool fExcludeGasBackBoiler = false;
		private bool fExcludeGasBackBoiler2 = false;
		private bool fExcludeHeatPump = false;
		private bool fExcludeHeatPump2 = false;
		private bool fExcludeSecondary = false;
		private bool fExcludeSecondaryBackBoiler = false;
		private bool fExcludeStorageCombi = false;
		private bool fExcludeStorageCombi2 = false;
		private bool fExcludeSystem2 = false;
		private bool fExcludeThermalStore = false;
		private bool fExcludeThermalStore2 = false;
		private bool fExcludeWarmAirCirculator = false;
		private bool fExcludeWarmAirCirculator2 = false;

		/// <summary>
		/// Photovoltaics: "known" (PVKnown) is offered only when PV is present; its handler then
		/// chooses between the known-array fields and the percentage of roof area.
		/// </summary>
		private void PVpresent_CheckedChanged(object sender, EventArgs e)
		{
			lblPVKnown.Enabled = PVPresent.Checked; PVKnown.Enabled = PVPresent.Checked;
			PVKnown_CheckedChanged(sender, e);
		}

		/// <summary>
		/// A known array is described by its power, angle, orientation and shading; otherwise by the
		/// percentage of roof area (the fields ValidateData asks for in each case).
		/// </summary>
		private void PVKnown_CheckedChanged(object sender, EventArgs e)
		{
			bool fKnown = PVPresent.Checked && PVKnown.Checked;
			bool fPercentage = PVPresent.Checked && !PVKnown.Checked;
			lblPVPower.Enabled = fKnown; PVPower.Enabled = fKnown;
			if (!fKnown) PVPower.Text = "0";
			lblPVAngle.Enabled = fKnown; PVAngle.Enabled = fKnown;
			lblPVOrientation.Enabled = fKnown; PVOrientation.Enabled = fKnown;
			lblPVShading.Enabled = fKnown; PVShading.Enabled = fKnown;
			lblPVPercentage.Enabled = fPercentage; PVPercentage.Enabled = fPercentage; PVPercentage100.Enabled = fPercentage;
			if (!fPercentage) PVPercentage.Text = "0";
		}

		/// <summary>
		/// A second main system that heats water only supplies no share of the space heating: its
		/// fraction is then 0 and not asked for (as ValidateData expects).
		/// </summary>
		private void BoilerDHWOnly_2_CheckedChanged(object sender, EventArgs e)
		{
			bool fFraction = PrimaryHeatingType1_2.Text != "None" && !BoilerDHWOnly_2.Checked;
			lblBoilerFraction_2.Enabled = fFraction; BoilerFraction_2.Enabled = fFraction;
			if (!fFraction)
				BoilerFraction_2.Text = "0";
		}

		/// <summary>
		/// Puts the current region's glazing changeover year (England and Wales 2002, Scotland 2003,
		/// Northern Ireland 2006, otherwise 2002) in place of any region's year in a list entry, so
		/// a choice such as "B] 2002 or Later" survives a change of region.
		/// </summary>
		private string ChangeYear(string strInstalled)
		{
			string strYear;

			if (RegionTextBox.Text == "Scotland")
				strYear = "2003";
			else if (RegionTextBox.Text == "Northern Ireland")
				strYear = "2006";
			else
				strYear = "2002";

			return strInstalled.Replace("2002", strYear).Replace("2003", strYear).Replace("2006", strYear);
		}
	}
}
