using System;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// Records the cyclical (servicing) details of one planned maintenance component: asset,
	/// descriptions, reference, contractors, warranty expiry and cyclical start date, which are
	/// held on its maintenance header. The visits themselves are kept in the cyclical module.
	/// </summary>
	public class FormCyclicalMaintenance_Modify : FormTransferObject_Modify
	{
		private CyclicalHeader header;

		public void LoadFormData(int propertyCode, int maintenanceHeaderCode, Utilities.EditMode editMode)
		{
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				header = new CyclicalHeaderDao().SelectCyclicalHeader(maintenanceHeaderCode, server);
			}
			finally
			{
				server.Dispose();
			}
			if (header == null)
				header = new CyclicalHeader { MaintenanceHeaderCode = maintenanceHeaderCode, PropertyCode = propertyCode };
			if (editMode == Utilities.EditMode.Create && !header.CyclicalStartDate.HasValue) header.CyclicalStartDate = DateTime.Today;
			LoadFormData(editMode == Utilities.EditMode.Create ? "New Cyclical Maintenance" : "Edit Cyclical Maintenance", header,
				"AssetID", "Description1", "Description2", "Reference", "MaintenanceContractorID", "InstallationContractorID",
				"WarrantyExpiryDate", "CyclicalStartDate", "Comments");
			this.FormClosed += new FormClosedEventHandler(this.FormCyclicalMaintenance_Modify_FormClosed);
		}

		private void FormCyclicalMaintenance_Modify_FormClosed(object sender, FormClosedEventArgs e)
		{
			if (this.DialogResult != DialogResult.OK) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				new CyclicalHeaderDao().UpdateCyclicalHeader(header, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to save the Cyclical Maintenance.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}
	}
}
