using System;
using System.Collections;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using LifespanCustomControls = Lifespan.Custom_Controls;

namespace Lifespan
{
   /// <summary>
   /// The rest of the appliances control: the list of the property's appliances (all, or one
   /// type), the details of the highlighted one in the tabs (each shown in the control named after
   /// its field), new, edit and delete, and the attached photograph, certificate and warranty.
   /// </summary>
   public partial class UserControlAppliances
   {
      private delegate void updateCall(int PropertyCode);
      private delegate void clearCall();

      private static readonly string[] EditableFields = { "ApplianceID", "ApplianceName", "ApplianceType", "FuelType", "Location1", "Location2", "BrandName", "ModelName", "Version", "SystemType", "FlueType", "ValveType", "TenantAppliance", "InstalledBy", "InstalledDate", "WarrantyPeriod", "WarrantyExpiryDate", "NextServiceDate", "ServiceDate", "ServicedByCompanyName", "ServicedByEngineerName", "ServicedByCertificateNumber", "ActionRequired", "ServiceCost", "ServiceDate2", "ServicedByCompanyName2", "ServicedByEngineerName2", "ServicedByCertificateNumber2", "ActionRequired2", "ServiceCost2", "ServiceDate3", "ServicedByCompanyName3", "ServicedByEngineerName3", "ServicedByCertificateNumber3", "ActionRequired3", "ServiceCost3", "ServiceDate4", "ServicedByCompanyName4", "ServicedByEngineerName4", "ServicedByCertificateNumber4", "ActionRequired4", "ServiceCost4", "ServiceDate5", "ServicedByCompanyName5", "ServicedByEngineerName5", "ServicedByCertificateNumber5", "ActionRequired5", "ServiceCost5", "ActionTaken", "LetterDate1", "LetterDate2", "LetterDate3", "Card1", "Card2", "Card3", "Access1", "Access2", "Access3", "AccessComments", "ServiceComments", "PhotoFilename", "PhotoPortrait", "CertificateFilename", "CertificatePortrait", "WarrantyFilename", "WarrantyPortrait" };

      public UserControlAppliances()
      {
         InitializeComponent();
      }

      private void UserControlAppliances_Load(object sender, EventArgs e)
      {
         PropertyAssets form = (PropertyAssets)ParentForm;
         form.UpdateModules += updateControl;
         form.ClearModules += clearControl;
      }

      public void updateControl(int propertyCode)
      {
         if (InvokeRequired)
         {
            Invoke(new updateCall(updateControl), new object[] { propertyCode });
            return;
         }
         LoadFormData(propertyCode);
      }

      public void clearControl()
      {
         if (InvokeRequired)
         {
            Invoke(new clearCall(clearControl));
            return;
         }
         listViewAppliances.Items.Clear();
         ShowAppliance(null);
         ApplianceCount.Text = string.Empty;
      }

      private void LoadFormData(int propertyCode)
      {
         PropertyCode = propertyCode;
         SQLServer server = Utilities.CreateSqlServer();
         try
         {
            Event = true;
            string subset = SubsetType.Text;
            SubsetType.Items.Clear();
            SubsetType.Items.Add("All");
            foreach (System.Data.DataRow row in new ApplianceDao().SelectMultipleApplianceType(propertyCode, server).Rows)
               SubsetType.Items.Add(ConvertAdapter.ToString(row[0]));
            SubsetType.SelectedItem = SubsetType.Items.Contains(subset) ? subset : "All";
            Event = false;
            LoadList(server);
         }
         catch (Exception ex)
         {
            Utilities.HandleException("Currently unable to load the Appliances.", ex);
         }
         finally
         {
            Event = false;
            server.Dispose();
         }
      }

      private void LoadList(SQLServer server)
      {
         listViewAppliances.Items.Clear();
         ShowAppliance(null);
         ArrayList appliances = SubsetType.Text == "All" || SubsetType.Text == string.Empty
            ? new ApplianceDao().SelectMultipleAppliance(PropertyCode, server)
            : new ApplianceDao().SelectMultipleAppliance(PropertyCode, SubsetType.Text, server);
         foreach (Appliance appliance in appliances)
         {
            ListViewItem item = new ListViewItem(appliance.ApplianceID);
            item.SubItems.Add(appliance.ApplianceType);
            item.SubItems.Add(appliance.ApplianceName);
            item.SubItems.Add(appliance.Location1);
            item.SubItems.Add(appliance.Location2);
            item.SubItems.Add(appliance.BrandName);
            item.SubItems.Add(appliance.ServiceDate.HasValue ? appliance.ServiceDate.Value.ToString("dd/MM/yyyy") : string.Empty);
            item.SubItems.Add(appliance.NextServiceDate.HasValue ? appliance.NextServiceDate.Value.ToString("dd/MM/yyyy") : string.Empty);
            item.Tag = appliance;
            listViewAppliances.Items.Add(item);
         }
         ApplianceCount.Text = appliances.Count.ToString();
      }

      private void SubsetType_SelectedIndexChanged(object sender, EventArgs e)
      {
         if (Event) return;
         SQLServer server = Utilities.CreateSqlServer();
         try
         {
            LoadList(server);
         }
         catch (Exception ex)
         {
            Utilities.HandleException("Currently unable to load the Appliances.", ex);
         }
         finally
         {
            server.Dispose();
         }
      }

      private Appliance Selected
      {
         get { return listViewAppliances.SelectedItems.Count == 0 ? null : (Appliance)listViewAppliances.SelectedItems[0].Tag; }
      }

      private void listViewAppliances_SelectedIndexChanged(object sender, EventArgs e)
      {
         ShowAppliance(Selected);
      }

      /// <summary>
      /// Shows each field of the appliance in the control of the same name.
      /// </summary>
      private void ShowAppliance(Appliance appliance)
      {
         foreach (FieldInfo field in typeof(Appliance).GetFields())
         {
            Control[] found = tabControlAppliance.Controls.Find(field.Name, true);
            if (found.Length == 0) continue;
            object value = appliance == null ? null : field.GetValue(appliance);
            if (found[0] is CheckBox) ((CheckBox)found[0]).Checked = value is bool && (bool)value;
            else if (value is DateTime?) found[0].Text = ((DateTime?)value).HasValue ? ((DateTime?)value).Value.ToString("dd/MM/yyyy") : string.Empty;
            else found[0].Text = Convert.ToString(value);
         }
         ViewPhotograph.Enabled = appliance != null && !string.IsNullOrEmpty(appliance.PhotoFilename);
         ViewCertificate.Enabled = appliance != null && !string.IsNullOrEmpty(appliance.CertificateFilename);
         ViewWarranty.Enabled = appliance != null && !string.IsNullOrEmpty(appliance.WarrantyFilename);
      }

      private void contextMenuStripAppliances_Opening(object sender, System.ComponentModel.CancelEventArgs e)
      {
         bool canEdit = SystemSettings.CurrentUser.ModulesAppliances == 1;
         ToolStripMenuItemNew.Enabled = canEdit;
         ToolStripMenuItemEdit.Enabled = canEdit && Selected != null;
         ToolStripMenuItemDelete.Enabled = canEdit && Selected != null;
      }

      private void Edit(Appliance appliance, bool isNew)
      {
         FormTransferObject_Modify frm = new FormTransferObject_Modify();
         frm.LoadFormData(isNew ? "New Appliance" : "Edit Appliance", appliance, EditableFields);
         if (frm.ShowDialog() != DialogResult.OK) return;
         SQLServer server = Utilities.CreateSqlServer();
         try
         {
            appliance.Updated = true;
            if (isNew) new ApplianceDao().CreateAppliance(appliance, server);
            else new ApplianceDao().UpdateAppliance(appliance, server);
         }
         catch (Exception ex)
         {
            Utilities.HandleException("Unable to save the Appliance.", ex);
         }
         finally
         {
            server.Dispose();
         }
         LoadFormData(PropertyCode);
      }

      private void ToolStripMenuItemNew_Click(object sender, EventArgs e)
      {
         Appliance appliance = new Appliance();
         foreach (FieldInfo field in typeof(Appliance).GetFields())
            if (field.FieldType == typeof(string)) field.SetValue(appliance, string.Empty);
         appliance.PropertyCode = PropertyCode;
         SQLServer server = Utilities.CreateSqlServer();
         try
         {
            appliance.ApplianceID = new ApplianceDao().GetUniqueApplianceID(PropertyCode, server);
            appliance.ApplianceNumber = new ApplianceDao().GetApplianceNumber(PropertyCode, server);
         }
         catch (Exception ex)
         {
            Utilities.HandleException("Unable to number the new Appliance.", ex);
            return;
         }
         finally
         {
            server.Dispose();
         }
         Edit(appliance, true);
      }

      private void ToolStripMenuItemEdit_Click(object sender, EventArgs e)
      {
         if (Selected != null && SystemSettings.CurrentUser.ModulesAppliances == 1) Edit(Selected, false);
      }

      private void ToolStripMenuItemDelete_Click(object sender, EventArgs e)
      {
         if (Selected == null) return;
         if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
         SQLServer server = Utilities.CreateSqlServer();
         try
         {
            new ApplianceDao().DeleteAppliance(Selected.ApplianceCode, server);
         }
         catch (Exception ex)
         {
            Utilities.HandleException("Unable to delete the Appliance.", ex);
         }
         finally
         {
            server.Dispose();
         }
         LoadFormData(PropertyCode);
      }

      private static void Open(string folder, string filename)
      {
         if (!string.IsNullOrEmpty(filename)) Utilities.OpenInProgram(Path.IsPathRooted(filename) ? filename : Path.Combine(folder, filename));
      }

      private void ViewPhotograph_Click(object sender, EventArgs e)
      {
         if (Selected != null) Open(SystemSettings.PhotoPath, Selected.PhotoFilename);
      }

      private void ViewCertificate_Click(object sender, EventArgs e)
      {
         if (Selected != null) Open(SystemSettings.DocumentPath, Selected.CertificateFilename);
      }

      private void ViewWarranty_Click(object sender, EventArgs e)
      {
         if (Selected != null) Open(SystemSettings.DocumentPath, Selected.WarrantyFilename);
      }

      private void helpToolStripMenuItem_Click(object sender, EventArgs e)
      {
         Utilities.ShowHelp("UserControlAppliances");
      }

      private static void AddRow(TableLayoutPanel table, Control control)
      {
         table.Controls.Add(new Label { Text = control.Name, AutoSize = true });
         if (control is TextBox) ((TextBox)control).ReadOnly = true;
         if (control is CheckBox) ((CheckBox)control).AutoCheck = false;
         control.Width = 250;
         table.Controls.Add(control);
      }

      private void InitializeComponent()
      {
         this.components = new System.ComponentModel.Container();
         this.tableLayoutPanelAppliances = new TableLayoutPanel();
         this.tableLayoutPanel3 = new TableLayoutPanel();
         this.ApplianceCount = new TextBox();
         this.label21 = new Label();
         this.label20 = new Label();
         this.ViewWarranty = new Button();
         this.ViewCertificate = new Button();
         this.ViewPhotograph = new Button();
         this.SubsetType = new ComboBox();
         this.label2 = new Label();
         this.listViewAppliances = new ListView();
         this.columnHeader5 = new ColumnHeader();
         this.columnHeader6 = new ColumnHeader();
         this.columnHeader7 = new ColumnHeader();
         this.columnHeader8 = new ColumnHeader();
         this.columnHeader9 = new ColumnHeader();
         this.columnHeader10 = new ColumnHeader();
         this.columnHeader11 = new ColumnHeader();
         this.tabControlAppliance = new TabControl();
         this.tabPageApplianceDetails = new TabPage();
         this.tabPageOtherDetails = new TabPage();
         this.ServiceComments = new TextBox();
         this.label56 = new Label();
         this.tableLayoutPanelOtherDetail = new TableLayoutPanel();
         this.WarrantyFilename = new TextBox();
         this.CertificateFilename = new TextBox();
         this.label52 = new Label();
         this.label53 = new Label();
         this.label54 = new Label();
         this.PhotoFilename = new TextBox();
         this.label55 = new Label();
         this.tabPageAppointmentDetail = new TabPage();
         this.AccessComments = new TextBox();
         this.label60 = new Label();
         this.tableLayoutPanel8 = new TableLayoutPanel();
         this.Card3 = new LifespanCustomControls.EnhancedCheckBox();
         this.Access3 = new LifespanCustomControls.EnhancedCheckBox();
         this.Card2 = new LifespanCustomControls.EnhancedCheckBox();
         this.Access2 = new LifespanCustomControls.EnhancedCheckBox();
         this.Card1 = new LifespanCustomControls.EnhancedCheckBox();
         this.LetterDate1 = new TextBox();
         this.label48 = new Label();
         this.label49 = new Label();
         this.label50 = new Label();
         this.label51 = new Label();
         this.label57 = new Label();
         this.label58 = new Label();
         this.label59 = new Label();
         this.LetterDate2 = new TextBox();
         this.LetterDate3 = new TextBox();
         this.Access1 = new LifespanCustomControls.EnhancedCheckBox();
         this.dottedLine1 = new Lifespan.DottedLine();
         this.dottedLine2 = new Lifespan.DottedLine();
         this.label47 = new Label();
         this.NextServiceDate = new TextBox();
         this.label46 = new Label();
         this.tabPageServiceHistory = new TabPage();
         this.tableLayoutPanelApplianceDetail = new TableLayoutPanel();
         this.tableLayoutPanelAd = new TableLayoutPanel();
         this.ValveType = new TextBox();
         this.FlueType = new TextBox();
         this.SystemType = new TextBox();
         this.Version = new TextBox();
         this.ModelName = new TextBox();
         this.BrandName = new TextBox();
         this.Location2 = new TextBox();
         this.Location1 = new TextBox();
         this.ApplianceType = new TextBox();
         this.ApplianceName = new TextBox();
         this.label19 = new Label();
         this.label22 = new Label();
         this.label23 = new Label();
         this.label24 = new Label();
         this.label25 = new Label();
         this.label26 = new Label();
         this.label27 = new Label();
         this.label28 = new Label();
         this.label29 = new Label();
         this.label30 = new Label();
         this.label31 = new Label();
         this.label32 = new Label();
         this.label33 = new Label();
         this.ApplianceID = new TextBox();
         this.FuelType = new TextBox();
         this.TenantAppliance = new LifespanCustomControls.EnhancedCheckBox();
         this.label1 = new Label();
         this.tableLayoutPanelAdInstallationDetails = new TableLayoutPanel();
         this.WarrantyExpiryDate = new TextBox();
         this.WarrantyPeriod = new TextBox();
         this.InstalledDate = new TextBox();
         this.label34 = new Label();
         this.InstalledBy = new TextBox();
         this.label37 = new Label();
         this.label36 = new Label();
         this.label35 = new Label();
         this.label17 = new Label();
         this.tableLayoutPanelAdServiceDetails = new TableLayoutPanel();
         this.ActionTaken = new TextBox();
         this.ServiceDate = new TextBox();
         this.ServicedByCertificateNumber = new TextBox();
         this.ServicedByEngineerName = new TextBox();
         this.ServicedByCompanyName = new TextBox();
         this.ActionRequired = new TextBox();
         this.label92 = new Label();
         this.label91 = new Label();
         this.label38 = new Label();
         this.label45 = new Label();
         this.label44 = new Label();
         this.label43 = new Label();
         this.label18 = new Label();
         this.tableLayoutPanel1 = new TableLayoutPanel();
         this.tableLayoutPanelService2 = new TableLayoutPanel();
         this.ServiceDate2 = new TextBox();
         this.label66 = new Label();
         this.ServicedByCertificateNumber2 = new TextBox();
         this.ServicedByEngineerName2 = new TextBox();
         this.label61 = new Label();
         this.label62 = new Label();
         this.label63 = new Label();
         this.ServicedByCompanyName2 = new TextBox();
         this.label65 = new Label();
         this.ActionRequired2 = new TextBox();
         this.tableLayoutPanelService3 = new TableLayoutPanel();
         this.ServiceDate3 = new TextBox();
         this.label73 = new Label();
         this.ServicedByCertificateNumber3 = new TextBox();
         this.ServicedByEngineerName3 = new TextBox();
         this.label74 = new Label();
         this.label75 = new Label();
         this.label76 = new Label();
         this.ServicedByCompanyName3 = new TextBox();
         this.label77 = new Label();
         this.ActionRequired3 = new TextBox();
         this.tableLayoutPanelService4 = new TableLayoutPanel();
         this.ServiceDate4 = new TextBox();
         this.label67 = new Label();
         this.ServicedByCertificateNumber4 = new TextBox();
         this.ServicedByEngineerName4 = new TextBox();
         this.label68 = new Label();
         this.label69 = new Label();
         this.label70 = new Label();
         this.ServicedByCompanyName4 = new TextBox();
         this.label71 = new Label();
         this.ActionRequired4 = new TextBox();
         this.tableLayoutPanelService5 = new TableLayoutPanel();
         this.ServiceDate5 = new TextBox();
         this.label79 = new Label();
         this.ServicedByCertificateNumber5 = new TextBox();
         this.ServicedByEngineerName5 = new TextBox();
         this.label80 = new Label();
         this.label81 = new Label();
         this.label82 = new Label();
         this.ServicedByCompanyName5 = new TextBox();
         this.label83 = new Label();
         this.ActionRequired5 = new TextBox();
         this.label64 = new Label();
         this.label72 = new Label();
         this.label78 = new Label();
         this.label84 = new Label();
         this.contextMenuStripAppliances = new ContextMenuStrip(this.components);
         this.ToolStripMenuItemNew = new ToolStripMenuItem();
         this.ToolStripMenuItemEdit = new ToolStripMenuItem();
         this.ToolStripMenuItemDelete = new ToolStripMenuItem();
         this.toolStripSeparatorAppliances = new ToolStripSeparator();
         this.ToolStripMenuItemFilterBySelection = new ToolStripMenuItem();
         this.PhotoPortrait = new LifespanCustomControls.EnhancedCheckBox();
         this.CertificatePortrait = new LifespanCustomControls.EnhancedCheckBox();
         this.WarrantyPortrait = new LifespanCustomControls.EnhancedCheckBox();
         this.toolStripSeparator1 = new ToolStripSeparator();
         this.helpToolStripMenuItem = new ToolStripMenuItem();
         this.toolStripMenuItemReports = new ToolStripMenuItem();
         this.label3 = new Label();
         this.AppointmentDate = new TextBox();
         this.label4 = new Label();
         this.AppointmentDate2 = new TextBox();
         this.label6 = new Label();
         this.AppointmentDate4 = new TextBox();
         this.label7 = new Label();
         this.AppointmentDate5 = new TextBox();
         this.label5 = new Label();
         this.AppointmentDate3 = new TextBox();
         this.applianceDetailsToolStripMenuItem = new ToolStripMenuItem();
         this.servicingToolStripMenuItem = new ToolStripMenuItem();
         this.performanceAnalysisToolStripMenuItem = new ToolStripMenuItem();
         this.MenuItemCopy = new ToolStripMenuItem();
         this.label8 = new Label();
         this.ServiceCost = new TextBox();
         this.label9 = new Label();
         this.ServiceCost2 = new TextBox();
         this.label10 = new Label();
         this.ServiceCost4 = new TextBox();
         this.label12 = new Label();
         this.ServiceCost5 = new TextBox();
         this.label11 = new Label();
         this.ServiceCost3 = new TextBox();
         this.columnHeader1 = new ColumnHeader();
         this.SuspendLayout();
         this.tableLayoutPanelAppliances.Name = "tableLayoutPanelAppliances";
         this.tableLayoutPanel3.Name = "tableLayoutPanel3";
         this.ApplianceCount.Name = "ApplianceCount";
         this.label21.Name = "label21";
         this.label20.Name = "label20";
         this.ViewWarranty.Name = "ViewWarranty";
         this.ViewCertificate.Name = "ViewCertificate";
         this.ViewPhotograph.Name = "ViewPhotograph";
         this.SubsetType.Name = "SubsetType";
         this.label2.Name = "label2";
         this.listViewAppliances.Name = "listViewAppliances";
         this.columnHeader5.Name = "columnHeader5";
         this.columnHeader6.Name = "columnHeader6";
         this.columnHeader7.Name = "columnHeader7";
         this.columnHeader8.Name = "columnHeader8";
         this.columnHeader9.Name = "columnHeader9";
         this.columnHeader10.Name = "columnHeader10";
         this.columnHeader11.Name = "columnHeader11";
         this.tabControlAppliance.Name = "tabControlAppliance";
         this.tabPageApplianceDetails.Name = "tabPageApplianceDetails";
         this.tabPageOtherDetails.Name = "tabPageOtherDetails";
         this.ServiceComments.Name = "ServiceComments";
         this.label56.Name = "label56";
         this.tableLayoutPanelOtherDetail.Name = "tableLayoutPanelOtherDetail";
         this.WarrantyFilename.Name = "WarrantyFilename";
         this.CertificateFilename.Name = "CertificateFilename";
         this.label52.Name = "label52";
         this.label53.Name = "label53";
         this.label54.Name = "label54";
         this.PhotoFilename.Name = "PhotoFilename";
         this.label55.Name = "label55";
         this.tabPageAppointmentDetail.Name = "tabPageAppointmentDetail";
         this.AccessComments.Name = "AccessComments";
         this.label60.Name = "label60";
         this.tableLayoutPanel8.Name = "tableLayoutPanel8";
         this.Card3.Name = "Card3";
         this.Access3.Name = "Access3";
         this.Card2.Name = "Card2";
         this.Access2.Name = "Access2";
         this.Card1.Name = "Card1";
         this.LetterDate1.Name = "LetterDate1";
         this.label48.Name = "label48";
         this.label49.Name = "label49";
         this.label50.Name = "label50";
         this.label51.Name = "label51";
         this.label57.Name = "label57";
         this.label58.Name = "label58";
         this.label59.Name = "label59";
         this.LetterDate2.Name = "LetterDate2";
         this.LetterDate3.Name = "LetterDate3";
         this.Access1.Name = "Access1";
         this.dottedLine1.Name = "dottedLine1";
         this.dottedLine2.Name = "dottedLine2";
         this.label47.Name = "label47";
         this.NextServiceDate.Name = "NextServiceDate";
         this.label46.Name = "label46";
         this.tabPageServiceHistory.Name = "tabPageServiceHistory";
         this.tableLayoutPanelApplianceDetail.Name = "tableLayoutPanelApplianceDetail";
         this.tableLayoutPanelAd.Name = "tableLayoutPanelAd";
         this.ValveType.Name = "ValveType";
         this.FlueType.Name = "FlueType";
         this.SystemType.Name = "SystemType";
         this.Version.Name = "Version";
         this.ModelName.Name = "ModelName";
         this.BrandName.Name = "BrandName";
         this.Location2.Name = "Location2";
         this.Location1.Name = "Location1";
         this.ApplianceType.Name = "ApplianceType";
         this.ApplianceName.Name = "ApplianceName";
         this.label19.Name = "label19";
         this.label22.Name = "label22";
         this.label23.Name = "label23";
         this.label24.Name = "label24";
         this.label25.Name = "label25";
         this.label26.Name = "label26";
         this.label27.Name = "label27";
         this.label28.Name = "label28";
         this.label29.Name = "label29";
         this.label30.Name = "label30";
         this.label31.Name = "label31";
         this.label32.Name = "label32";
         this.label33.Name = "label33";
         this.ApplianceID.Name = "ApplianceID";
         this.FuelType.Name = "FuelType";
         this.TenantAppliance.Name = "TenantAppliance";
         this.label1.Name = "label1";
         this.tableLayoutPanelAdInstallationDetails.Name = "tableLayoutPanelAdInstallationDetails";
         this.WarrantyExpiryDate.Name = "WarrantyExpiryDate";
         this.WarrantyPeriod.Name = "WarrantyPeriod";
         this.InstalledDate.Name = "InstalledDate";
         this.label34.Name = "label34";
         this.InstalledBy.Name = "InstalledBy";
         this.label37.Name = "label37";
         this.label36.Name = "label36";
         this.label35.Name = "label35";
         this.label17.Name = "label17";
         this.tableLayoutPanelAdServiceDetails.Name = "tableLayoutPanelAdServiceDetails";
         this.ActionTaken.Name = "ActionTaken";
         this.ServiceDate.Name = "ServiceDate";
         this.ServicedByCertificateNumber.Name = "ServicedByCertificateNumber";
         this.ServicedByEngineerName.Name = "ServicedByEngineerName";
         this.ServicedByCompanyName.Name = "ServicedByCompanyName";
         this.ActionRequired.Name = "ActionRequired";
         this.label92.Name = "label92";
         this.label91.Name = "label91";
         this.label38.Name = "label38";
         this.label45.Name = "label45";
         this.label44.Name = "label44";
         this.label43.Name = "label43";
         this.label18.Name = "label18";
         this.tableLayoutPanel1.Name = "tableLayoutPanel1";
         this.tableLayoutPanelService2.Name = "tableLayoutPanelService2";
         this.ServiceDate2.Name = "ServiceDate2";
         this.label66.Name = "label66";
         this.ServicedByCertificateNumber2.Name = "ServicedByCertificateNumber2";
         this.ServicedByEngineerName2.Name = "ServicedByEngineerName2";
         this.label61.Name = "label61";
         this.label62.Name = "label62";
         this.label63.Name = "label63";
         this.ServicedByCompanyName2.Name = "ServicedByCompanyName2";
         this.label65.Name = "label65";
         this.ActionRequired2.Name = "ActionRequired2";
         this.tableLayoutPanelService3.Name = "tableLayoutPanelService3";
         this.ServiceDate3.Name = "ServiceDate3";
         this.label73.Name = "label73";
         this.ServicedByCertificateNumber3.Name = "ServicedByCertificateNumber3";
         this.ServicedByEngineerName3.Name = "ServicedByEngineerName3";
         this.label74.Name = "label74";
         this.label75.Name = "label75";
         this.label76.Name = "label76";
         this.ServicedByCompanyName3.Name = "ServicedByCompanyName3";
         this.label77.Name = "label77";
         this.ActionRequired3.Name = "ActionRequired3";
         this.tableLayoutPanelService4.Name = "tableLayoutPanelService4";
         this.ServiceDate4.Name = "ServiceDate4";
         this.label67.Name = "label67";
         this.ServicedByCertificateNumber4.Name = "ServicedByCertificateNumber4";
         this.ServicedByEngineerName4.Name = "ServicedByEngineerName4";
         this.label68.Name = "label68";
         this.label69.Name = "label69";
         this.label70.Name = "label70";
         this.ServicedByCompanyName4.Name = "ServicedByCompanyName4";
         this.label71.Name = "label71";
         this.ActionRequired4.Name = "ActionRequired4";
         this.tableLayoutPanelService5.Name = "tableLayoutPanelService5";
         this.ServiceDate5.Name = "ServiceDate5";
         this.label79.Name = "label79";
         this.ServicedByCertificateNumber5.Name = "ServicedByCertificateNumber5";
         this.ServicedByEngineerName5.Name = "ServicedByEngineerName5";
         this.label80.Name = "label80";
         this.label81.Name = "label81";
         this.label82.Name = "label82";
         this.ServicedByCompanyName5.Name = "ServicedByCompanyName5";
         this.label83.Name = "label83";
         this.ActionRequired5.Name = "ActionRequired5";
         this.label64.Name = "label64";
         this.label72.Name = "label72";
         this.label78.Name = "label78";
         this.label84.Name = "label84";
         this.contextMenuStripAppliances.Name = "contextMenuStripAppliances";
         this.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew";
         this.ToolStripMenuItemEdit.Name = "ToolStripMenuItemEdit";
         this.ToolStripMenuItemDelete.Name = "ToolStripMenuItemDelete";
         this.toolStripSeparatorAppliances.Name = "toolStripSeparatorAppliances";
         this.ToolStripMenuItemFilterBySelection.Name = "ToolStripMenuItemFilterBySelection";
         this.PhotoPortrait.Name = "PhotoPortrait";
         this.CertificatePortrait.Name = "CertificatePortrait";
         this.WarrantyPortrait.Name = "WarrantyPortrait";
         this.toolStripSeparator1.Name = "toolStripSeparator1";
         this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
         this.toolStripMenuItemReports.Name = "toolStripMenuItemReports";
         this.label3.Name = "label3";
         this.AppointmentDate.Name = "AppointmentDate";
         this.label4.Name = "label4";
         this.AppointmentDate2.Name = "AppointmentDate2";
         this.label6.Name = "label6";
         this.AppointmentDate4.Name = "AppointmentDate4";
         this.label7.Name = "label7";
         this.AppointmentDate5.Name = "AppointmentDate5";
         this.label5.Name = "label5";
         this.AppointmentDate3.Name = "AppointmentDate3";
         this.applianceDetailsToolStripMenuItem.Name = "applianceDetailsToolStripMenuItem";
         this.servicingToolStripMenuItem.Name = "servicingToolStripMenuItem";
         this.performanceAnalysisToolStripMenuItem.Name = "performanceAnalysisToolStripMenuItem";
         this.MenuItemCopy.Name = "MenuItemCopy";
         this.label8.Name = "label8";
         this.ServiceCost.Name = "ServiceCost";
         this.label9.Name = "label9";
         this.ServiceCost2.Name = "ServiceCost2";
         this.label10.Name = "label10";
         this.ServiceCost4.Name = "ServiceCost4";
         this.label12.Name = "label12";
         this.ServiceCost5.Name = "ServiceCost5";
         this.label11.Name = "label11";
         this.ServiceCost3.Name = "ServiceCost3";
         this.columnHeader1.Name = "columnHeader1";
         foreach (TableLayoutPanel table in new TableLayoutPanel[] { this.tableLayoutPanelApplianceDetail, this.tableLayoutPanelAdServiceDetails, this.tableLayoutPanel8, this.tableLayoutPanelOtherDetail })
         {
            table.ColumnCount = 4;
            table.AutoScroll = true;
            table.Dock = DockStyle.Fill;
            table.GrowStyle = TableLayoutPanelGrowStyle.AddRows;
         }
         AddRow(this.tableLayoutPanelApplianceDetail, this.ApplianceID);
         AddRow(this.tableLayoutPanelApplianceDetail, this.ApplianceName);
         AddRow(this.tableLayoutPanelApplianceDetail, this.ApplianceType);
         AddRow(this.tableLayoutPanelApplianceDetail, this.FuelType);
         AddRow(this.tableLayoutPanelApplianceDetail, this.Location1);
         AddRow(this.tableLayoutPanelApplianceDetail, this.Location2);
         AddRow(this.tableLayoutPanelApplianceDetail, this.BrandName);
         AddRow(this.tableLayoutPanelApplianceDetail, this.ModelName);
         AddRow(this.tableLayoutPanelApplianceDetail, this.Version);
         AddRow(this.tableLayoutPanelApplianceDetail, this.SystemType);
         AddRow(this.tableLayoutPanelApplianceDetail, this.FlueType);
         AddRow(this.tableLayoutPanelApplianceDetail, this.ValveType);
         AddRow(this.tableLayoutPanelApplianceDetail, this.TenantAppliance);
         AddRow(this.tableLayoutPanelApplianceDetail, this.InstalledBy);
         AddRow(this.tableLayoutPanelApplianceDetail, this.InstalledDate);
         AddRow(this.tableLayoutPanelApplianceDetail, this.WarrantyPeriod);
         AddRow(this.tableLayoutPanelApplianceDetail, this.WarrantyExpiryDate);
         AddRow(this.tableLayoutPanelApplianceDetail, this.NextServiceDate);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceDate);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCompanyName);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByEngineerName);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCertificateNumber);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ActionRequired);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceCost);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceDate2);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCompanyName2);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByEngineerName2);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCertificateNumber2);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ActionRequired2);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceCost2);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceDate3);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCompanyName3);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByEngineerName3);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCertificateNumber3);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ActionRequired3);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceCost3);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceDate4);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCompanyName4);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByEngineerName4);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCertificateNumber4);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ActionRequired4);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceCost4);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceDate5);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCompanyName5);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByEngineerName5);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServicedByCertificateNumber5);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ActionRequired5);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ServiceCost5);
         AddRow(this.tableLayoutPanelAdServiceDetails, this.ActionTaken);
         AddRow(this.tableLayoutPanel8, this.LetterDate1);
         AddRow(this.tableLayoutPanel8, this.LetterDate2);
         AddRow(this.tableLayoutPanel8, this.LetterDate3);
         AddRow(this.tableLayoutPanel8, this.Card1);
         AddRow(this.tableLayoutPanel8, this.Card2);
         AddRow(this.tableLayoutPanel8, this.Card3);
         AddRow(this.tableLayoutPanel8, this.Access1);
         AddRow(this.tableLayoutPanel8, this.Access2);
         AddRow(this.tableLayoutPanel8, this.Access3);
         AddRow(this.tableLayoutPanel8, this.AppointmentDate);
         AddRow(this.tableLayoutPanel8, this.AppointmentDate2);
         AddRow(this.tableLayoutPanel8, this.AppointmentDate3);
         AddRow(this.tableLayoutPanel8, this.AppointmentDate4);
         AddRow(this.tableLayoutPanel8, this.AppointmentDate5);
         AddRow(this.tableLayoutPanel8, this.AccessComments);
         AddRow(this.tableLayoutPanelOtherDetail, this.ServiceComments);
         AddRow(this.tableLayoutPanelOtherDetail, this.PhotoFilename);
         AddRow(this.tableLayoutPanelOtherDetail, this.PhotoPortrait);
         AddRow(this.tableLayoutPanelOtherDetail, this.CertificateFilename);
         AddRow(this.tableLayoutPanelOtherDetail, this.CertificatePortrait);
         AddRow(this.tableLayoutPanelOtherDetail, this.WarrantyFilename);
         AddRow(this.tableLayoutPanelOtherDetail, this.WarrantyPortrait);
         this.tableLayoutPanelOtherDetail.Controls.AddRange(new Control[] { this.ViewPhotograph, this.ViewCertificate, this.ViewWarranty });
         this.ViewPhotograph.Text = "View Photograph";
         this.ViewCertificate.Text = "View Certificate";
         this.ViewWarranty.Text = "View Warranty";
         this.ViewPhotograph.Click += new EventHandler(this.ViewPhotograph_Click);
         this.ViewCertificate.Click += new EventHandler(this.ViewCertificate_Click);
         this.ViewWarranty.Click += new EventHandler(this.ViewWarranty_Click);
         this.tabPageApplianceDetails.Text = "Appliance";
         this.tabPageServiceHistory.Text = "Servicing";
         this.tabPageAppointmentDetail.Text = "Appointments";
         this.tabPageOtherDetails.Text = "Other";
         this.tabPageApplianceDetails.Controls.Add(this.tableLayoutPanelApplianceDetail);
         this.tabPageServiceHistory.Controls.Add(this.tableLayoutPanelAdServiceDetails);
         this.tabPageAppointmentDetail.Controls.Add(this.tableLayoutPanel8);
         this.tabPageOtherDetails.Controls.Add(this.tableLayoutPanelOtherDetail);
         this.tabControlAppliance.TabPages.AddRange(new TabPage[] { this.tabPageApplianceDetails, this.tabPageServiceHistory, this.tabPageAppointmentDetail, this.tabPageOtherDetails });
         this.tabControlAppliance.Dock = DockStyle.Fill;

         this.contextMenuStripAppliances.Items.AddRange(new ToolStripItem[] { this.ToolStripMenuItemNew, this.ToolStripMenuItemEdit, this.ToolStripMenuItemDelete,
            this.toolStripSeparator1, this.helpToolStripMenuItem });
         this.ToolStripMenuItemNew.Text = "New";
         this.ToolStripMenuItemEdit.Text = "Edit";
         this.ToolStripMenuItemDelete.Text = "Delete";
         this.helpToolStripMenuItem.Text = "Help";
         this.contextMenuStripAppliances.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripAppliances_Opening);
         this.ToolStripMenuItemNew.Click += new EventHandler(this.ToolStripMenuItemNew_Click);
         this.ToolStripMenuItemEdit.Click += new EventHandler(this.ToolStripMenuItemEdit_Click);
         this.ToolStripMenuItemDelete.Click += new EventHandler(this.ToolStripMenuItemDelete_Click);
         this.helpToolStripMenuItem.Click += new EventHandler(this.helpToolStripMenuItem_Click);

         this.listViewAppliances.View = View.Details;
         this.listViewAppliances.FullRowSelect = true;
         this.listViewAppliances.MultiSelect = false;
         this.listViewAppliances.HideSelection = false;
         this.listViewAppliances.Dock = DockStyle.Fill;
         int column = 0;
         foreach (ColumnHeader header in new ColumnHeader[] { this.columnHeader1, this.columnHeader5, this.columnHeader6, this.columnHeader7, this.columnHeader8, this.columnHeader9, this.columnHeader10, this.columnHeader11 })
         {
            header.Text = new string[] { "ID", "Type", "Name", "Location", "Location 2", "Brand", "Serviced", "Next Service" }[column++];
            header.Width = 100;
            this.listViewAppliances.Columns.Add(header);
         }
         this.listViewAppliances.ContextMenuStrip = this.contextMenuStripAppliances;
         this.listViewAppliances.SelectedIndexChanged += new EventHandler(this.listViewAppliances_SelectedIndexChanged);
         this.listViewAppliances.DoubleClick += new EventHandler(this.ToolStripMenuItemEdit_Click);
         this.SubsetType.DropDownStyle = ComboBoxStyle.DropDownList;
         this.SubsetType.SelectedIndexChanged += new EventHandler(this.SubsetType_SelectedIndexChanged);
         this.ApplianceCount.ReadOnly = true;

         this.tableLayoutPanel3.ColumnCount = 4;
         this.tableLayoutPanel3.Dock = DockStyle.Top;
         this.tableLayoutPanel3.Height = 30;
         this.tableLayoutPanel3.Controls.AddRange(new Control[] { new Label { Text = "Appliance Type", AutoSize = true }, this.SubsetType, new Label { Text = "Appliances", AutoSize = true }, this.ApplianceCount });
         this.tableLayoutPanelAppliances.Dock = DockStyle.Fill;
         this.tableLayoutPanelAppliances.RowCount = 2;
         this.tableLayoutPanelAppliances.RowStyles.Add(new RowStyle(SizeType.Percent, 40F));
         this.tableLayoutPanelAppliances.RowStyles.Add(new RowStyle(SizeType.Percent, 60F));
         this.tableLayoutPanelAppliances.Controls.Add(this.listViewAppliances, 0, 0);
         this.tableLayoutPanelAppliances.Controls.Add(this.tabControlAppliance, 0, 1);
         this.Controls.Add(this.tableLayoutPanelAppliances);
         this.Controls.Add(this.tableLayoutPanel3);
         this.ContextMenuStrip = this.contextMenuStripAppliances;
         this.Size = new System.Drawing.Size(800, 600);
         this.Load += new EventHandler(this.UserControlAppliances_Load);
         this.ResumeLayout(false);
      }
   }
}
