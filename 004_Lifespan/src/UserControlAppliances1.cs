/*
 * Declares the fields and disposal logic of UserControlAppliances, a Windows Forms UserControl. It
 * defines a parameterless void delegate type and keeps one instance in fl, along with an integer
 * PropertyCode, a boolean Event and a designer component container. Most of the declarations are
 * private child-control fields: table layout panels, a list view with column headers, a tab
 * control with four pages, text boxes, labels, buttons, custom check boxes and a context menu with
 * its items. Dispose releases the component container and then hands off to the base UserControl.
 */
using System;
using System.Windows.Forms;
using LifespanCustomControls = Lifespan.Custom_Controls;

namespace Lifespan
{
   /// <summary>
   /// Appliances user control.
   /// Displays all the appliances at a specific address.
   /// </summary>
   public partial class UserControlAppliances : UserControl
   {
      /// <summary>
      /// Delegate used to reload the address list.
      /// </summary>
      public delegate void ReloadAddressListDelegate();
      /// <summary>
      /// Holds a method matching ReloadAddressListDelegate, which takes no arguments and returns
      /// nothing; with no initializer it stays null until assigned, and invoking it while null
      /// throws a NullReferenceException.
      /// </summary>
      private ReloadAddressListDelegate fl;

      /// <summary>
      /// PropertyCode
      /// </summary>
      private Int32 PropertyCode;

      /// <summary>
      /// Event
      /// </summary>
      private Boolean Event;

      /// <summary>
      /// Declare the required variables
      /// </summary>
      private System.ComponentModel.IContainer components;
      /// <summary>
      /// None of the control fields below has an initializer, so each is null until assigned, and
      /// any code that reads one must run only after it has been created.
      /// </summary>
      private TableLayoutPanel tableLayoutPanelAppliances;
      private TableLayoutPanel tableLayoutPanel3;
      private TextBox ApplianceCount;
      private Label label21;
      private Label label20;
      private Button ViewWarranty;
      private Button ViewCertificate;
      private Button ViewPhotograph;
      private ComboBox SubsetType;
      private Label label2;
      /// <summary>
      /// Its column headers are columnHeader5 to columnHeader11 below plus columnHeader1, which is
      /// declared last; field declaration order has no effect on the order of the list view's
      /// columns.
      /// </summary>
      private ListView listViewAppliances;
      private ColumnHeader columnHeader5;
      private ColumnHeader columnHeader6;
      private ColumnHeader columnHeader7;
      private ColumnHeader columnHeader8;
      private ColumnHeader columnHeader9;
      private ColumnHeader columnHeader10;
      private ColumnHeader columnHeader11;
      /// <summary>
      /// The four TabPage fields tabPageApplianceDetails, tabPageOtherDetails,
      /// tabPageAppointmentDetail and tabPageServiceHistory are declared among the fields that
      /// follow.
      /// </summary>
      private TabControl tabControlAppliance;
      private TabPage tabPageApplianceDetails;
      private TabPage tabPageOtherDetails;
      private TextBox ServiceComments;
      private Label label56;
      private TableLayoutPanel tableLayoutPanelOtherDetail;
      private TextBox WarrantyFilename;
      private TextBox CertificateFilename;
      private Label label52;
      private Label label53;
      private Label label54;
      private TextBox PhotoFilename;
      private Label label55;
      private TabPage tabPageAppointmentDetail;
      private TextBox AccessComments;
      private Label label60;
      private TableLayoutPanel tableLayoutPanel8;
      /// <summary>
      /// EnhancedCheckBox is reached through the LifespanCustomControls alias from the using
      /// directives, which names Lifespan.Custom_Controls; Card1 to Card3 and Access1 to Access3
      /// share their numeric suffixes with LetterDate1 to LetterDate3.
      /// </summary>
      private LifespanCustomControls.EnhancedCheckBox Card3;
      private LifespanCustomControls.EnhancedCheckBox Access3;
      private LifespanCustomControls.EnhancedCheckBox Card2;
      private LifespanCustomControls.EnhancedCheckBox Access2;
      private LifespanCustomControls.EnhancedCheckBox Card1;
      private TextBox LetterDate1;
      private Label label48;
      private Label label49;
      private Label label50;
      private Label label51;
      private Label label57;
      private Label label58;
      private Label label59;
      private TextBox LetterDate2;
      private TextBox LetterDate3;
      private LifespanCustomControls.EnhancedCheckBox Access1;
      private DottedLine dottedLine1;
      private DottedLine dottedLine2;
      private Label label47;
      private TextBox NextServiceDate;
      private Label label46;
      private TabPage tabPageServiceHistory;
      private TableLayoutPanel tableLayoutPanelApplianceDetail;
      private TableLayoutPanel tableLayoutPanelAd;
      private TextBox ValveType;
      private TextBox FlueType;
      private TextBox SystemType;
      private TextBox Version;
      private TextBox ModelName;
      private TextBox BrandName;
      private TextBox Location2;
      private TextBox Location1;
      private TextBox ApplianceType;
      private TextBox ApplianceName;
      private Label label19;
      private Label label22;
      private Label label23;
      private Label label24;
      private Label label25;
      private Label label26;
      private Label label27;
      private Label label28;
      private Label label29;
      private Label label30;
      private Label label31;
      private Label label32;
      private Label label33;
      private TextBox ApplianceID;
      private TextBox FuelType;
      private LifespanCustomControls.EnhancedCheckBox TenantAppliance;
      private Label label1;
      private TableLayoutPanel tableLayoutPanelAdInstallationDetails;
      private TextBox WarrantyExpiryDate;
      private TextBox WarrantyPeriod;
      private TextBox InstalledDate;
      private Label label34;
      private TextBox InstalledBy;
      private Label label37;
      private Label label36;
      private Label label35;
      private Label label17;
      private TableLayoutPanel tableLayoutPanelAdServiceDetails;
      /// <summary>
      /// This unsuffixed group of service fields is repeated below with suffixes 2 to 5, and
      /// ServiceCost and AppointmentDate follow the same numbering.
      /// </summary>
      private TextBox ActionTaken;
      private TextBox ServiceDate;
      private TextBox ServicedByCertificateNumber;
      private TextBox ServicedByEngineerName;
      private TextBox ServicedByCompanyName;
      private TextBox ActionRequired;
      private Label label92;
      private Label label91;
      private Label label38;
      private Label label45;
      private Label label44;
      private Label label43;
      private Label label18;
      private TableLayoutPanel tableLayoutPanel1;
      /// <summary>
      /// Each of tableLayoutPanelService2 to tableLayoutPanelService5 is followed by the same five
      /// text boxes (service date, certificate number, engineer name, company name, action
      /// required), distinguished only by the suffix.
      /// </summary>
      private TableLayoutPanel tableLayoutPanelService2;
      private TextBox ServiceDate2;
      private Label label66;
      private TextBox ServicedByCertificateNumber2;
      private TextBox ServicedByEngineerName2;
      private Label label61;
      private Label label62;
      private Label label63;
      private TextBox ServicedByCompanyName2;
      private Label label65;
      private TextBox ActionRequired2;
      private TableLayoutPanel tableLayoutPanelService3;
      private TextBox ServiceDate3;
      private Label label73;
      private TextBox ServicedByCertificateNumber3;
      private TextBox ServicedByEngineerName3;
      private Label label74;
      private Label label75;
      private Label label76;
      private TextBox ServicedByCompanyName3;
      private Label label77;
      private TextBox ActionRequired3;
      private TableLayoutPanel tableLayoutPanelService4;
      private TextBox ServiceDate4;
      private Label label67;
      private TextBox ServicedByCertificateNumber4;
      private TextBox ServicedByEngineerName4;
      private Label label68;
      private Label label69;
      private Label label70;
      private TextBox ServicedByCompanyName4;
      private Label label71;
      private TextBox ActionRequired4;
      private TableLayoutPanel tableLayoutPanelService5;
      private TextBox ServiceDate5;
      private Label label79;
      private TextBox ServicedByCertificateNumber5;
      private TextBox ServicedByEngineerName5;
      private Label label80;
      private Label label81;
      private Label label82;
      private TextBox ServicedByCompanyName5;
      private Label label83;
      private TextBox ActionRequired5;
      private Label label64;
      private Label label72;
      private Label label78;
      private Label label84;
      /// <summary>
      /// The menu item fields after this one are New, Edit, Delete, FilterBySelection, help,
      /// reports and its three named items, and MenuItemCopy, with two separators between them.
      /// </summary>
      private ContextMenuStrip contextMenuStripAppliances;
      private ToolStripMenuItem ToolStripMenuItemNew;
      private ToolStripMenuItem ToolStripMenuItemEdit;
      private ToolStripMenuItem ToolStripMenuItemDelete;
      private ToolStripSeparator toolStripSeparatorAppliances;
      private ToolStripMenuItem ToolStripMenuItemFilterBySelection;
      /// <summary>
      /// The three Portrait check boxes match the three filename text boxes (photo, certificate,
      /// warranty) by name.
      /// </summary>
      private LifespanCustomControls.EnhancedCheckBox PhotoPortrait;
      private LifespanCustomControls.EnhancedCheckBox CertificatePortrait;
      private LifespanCustomControls.EnhancedCheckBox WarrantyPortrait;
      private ToolStripSeparator toolStripSeparator1;
      private ToolStripMenuItem helpToolStripMenuItem;
      private ToolStripMenuItem toolStripMenuItemReports;
      private Label label3;
      /// <summary>
      /// AppointmentDate4 and AppointmentDate5 are declared before AppointmentDate3; each is an
      /// independent field, so this order changes nothing.
      /// </summary>
      private TextBox AppointmentDate;
      private Label label4;
      private TextBox AppointmentDate2;
      private Label label6;
      private TextBox AppointmentDate4;
      private Label label7;
      private TextBox AppointmentDate5;
      private Label label5;
      private TextBox AppointmentDate3;
      private ToolStripMenuItem applianceDetailsToolStripMenuItem;
      private ToolStripMenuItem servicingToolStripMenuItem;
      private ToolStripMenuItem performanceAnalysisToolStripMenuItem;
      private ToolStripMenuItem MenuItemCopy;
      private Label label8;
      /// <summary>
      /// As with the appointment dates, ServiceCost4 and ServiceCost5 come before ServiceCost3
      /// without any effect on behaviour.
      /// </summary>
      private TextBox ServiceCost;
      private Label label9;
      private TextBox ServiceCost2;
      private Label label10;
      private TextBox ServiceCost4;
      private Label label12;
      private TextBox ServiceCost5;
      private Label label11;
      private TextBox ServiceCost3;
      private ColumnHeader columnHeader1;

      /// <summary>
      /// Dispose
      /// </summary>
      /// <param name="disposing"></param>
      protected override void Dispose(bool disposing)
      {
         // Managed components are released only when disposing is true, meaning Dispose was called
         // explicitly rather than from a finalizer; the null check covers the case where the
         // container was never created.
         if (disposing && (components != null))
         {
            // Disposing the container disposes every component that was added to it.
            components.Dispose();
         }
         // The base call runs whether disposing is true or false, so UserControl still releases
         // its own resources on both paths.
         base.Dispose(disposing);
      }
   }
}
