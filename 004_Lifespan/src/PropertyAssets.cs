/*
 * Declares the fields of a partial Windows Forms form class: its toolbar buttons, menu items,
 * context menus, list view columns, filter buttons, summary text boxes and labels, plus a worker
 * thread field, an array of list view items, a few state fields and a database connection field.
 * Dispose is the only member with logic here. It frees the components container when the form is
 * disposed explicitly, then hands off to the base Form, which releases the window handle and child
 * controls. Every field stays null, false or 0 until something assigns it.
 */
using System.ComponentModel;
using System.Data.Common;
using System.Drawing.Text;
using System.Security.Principal;
using System.Threading;
using System.Windows.Forms;

using Lifespan;

using Lifespan.Common;

using Aspose.Cells;
using Aspose.Words;

using dotnetCHARTING.WinForms;

namespace Lifespan
{
    public partial class PropertyAssets : System.Windows.Forms.Form
    {
        #region Designer Variables

        /// <summary>
        /// Holds components that are not child controls. Dispose frees it only when it is non-null,
        /// so the form also disposes cleanly if the container was never created.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.ToolStripContainer toolStripContainer1;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.ToolStripButton toolStripAddress;
        private System.Windows.Forms.ToolStripButton toolStripPropertyAttributes;
        private System.Windows.Forms.ToolStripButton toolStripDecentHomes;
        private System.Windows.Forms.ToolStripButton toolStripEnergyEfficiency;
        private System.Windows.Forms.ToolStripButton toolStripSpecialistSurveys;
        private System.Windows.Forms.ToolStripButton toolStripPlannedMaintenance;
        private System.Windows.Forms.ToolStripButton toolStripPhotos;
        private System.Windows.Forms.ToolStripButton toolStripPlans;
        private System.Windows.Forms.ToolStripButton toolStripAttachments;
        private System.Windows.Forms.ToolStripButton toolStripAsbestos;
        private System.Windows.Forms.ToolStripButton toolStripHHSRS;
        private System.Windows.Forms.ToolStripButton toolStripAppliances;
        private System.Windows.Forms.SplitContainer splitContainer2;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.ComboBox SubsetType;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel2;
        private System.Windows.Forms.Button buttonFilter;
        private System.Windows.Forms.Button buttonSelected;
        private System.Windows.Forms.Button buttonUnselected;
        private System.Windows.Forms.Button buttonAll;
        private System.Windows.Forms.Button buttonSmartSearch;
        private System.Windows.Forms.Button buttonFind;
        private System.Windows.Forms.Button buttonSort;
        private System.Windows.Forms.Button buttonRefresh;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Label labelPropertyListCountCaption;
        private System.Windows.Forms.Label labelPropertyListCount;
        private System.Windows.Forms.Label labelAllPropertiesCount;
        private System.Windows.Forms.Label labelAllPropertiesCountCaption;
        /// <summary>
        /// Typed as the custom DynamicListView, not the stock ListView. columnHeader1 to
        /// columnHeader4 and propertyRankingColumnHeader are plain ColumnHeader fields.
        /// </summary>
        private DynamicListView dynamicPropertyList;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        private System.Windows.Forms.ColumnHeader columnHeader4;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel5;
        private System.Windows.Forms.Label label41;
        private System.Windows.Forms.TextBox textBox34;
        private System.Windows.Forms.Label label42;
        private System.Windows.Forms.ToolStripButton toolStripButtonWHQS;
        private Lifespan.Custom_Controls.ComboRows SubsetList;
        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem settingsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem propertyAssetsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem districtToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem estateToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem blockToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem archetypesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem StripMenuItemAnalysis1Code;
        private System.Windows.Forms.ToolStripMenuItem StripMenuItemAnalysis2Code;
        private System.Windows.Forms.ToolStripMenuItem StripMenuItemAnalysis3Code;
        private System.Windows.Forms.ToolStripMenuItem StripMenuItemAnalysis4Code;
        private System.Windows.Forms.ToolStripMenuItem organisationToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem logoToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem customiseToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem userAccountsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem managerUsersToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem changePasswordToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem dataAnalysisToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem startOfFinancialPerdioToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem timeFrameToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem discountRateToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem surveyDesignToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem propertyAttributesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem specialistSurveyTypesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem conditionCodesPriorityCodesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem elementDescriptionsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem mainteanceCategoriesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem category1ToolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem category2ToolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem category3ToolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem category4ToolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem scheduleOfRatesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem surveyTypesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem collectionsComponentDescriptiosnToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem locationDescriptionsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem componentRatesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem propertySurveyFormToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem lifesurveyToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem sendToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem receiveToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem helpToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem lifespanUserManualToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem aboutLifespanToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem decentHomesVersionToolStripMenuItem;
        /// <summary>
        /// A ToolStripComboBox hosts a ComboBox inside a tool strip or menu, so this drop-down
        /// appears within the menu rather than as a free-standing control on the form.
        /// </summary>
        private System.Windows.Forms.ToolStripComboBox toolStripDecentHomesVersion;
        private System.Windows.Forms.ToolStripMenuItem folderPathsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem fileToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem logOffToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem exitToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem rdSAPAccuntToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem customReportsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem costModellingToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem toolsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem progressUpdatingToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem rescheduleOutstandingWorksToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem rescheduleDecentHomesComponentsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem archiveDecentHomesAssessmentsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem componentUpdatingToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem dataTrackerToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem genericInterfaceToolStripMenuItem;
        /// <summary>
        /// A ContextMenuStrip is a component, not a member of the form's Controls collection, so
        /// disposing the form's control tree does not free it. Freeing it depends on it being
        /// placed in components or disposed explicitly.
        /// </summary>
        private System.Windows.Forms.ContextMenuStrip contextMenuAddressList;
        private System.Windows.Forms.ToolStripMenuItem copyAPropertyToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem copyComponentsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem deletePropertiesToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripMenuItem unselectALLPropertiesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem selectALLPropertiesToolStripMenuItem;
        private System.Windows.Forms.Panel panelStatsWindow;
        private System.Windows.Forms.Panel LoadingSummaryPanel;
        private System.Windows.Forms.TableLayoutPanel SummaryPanel;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel4;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label label16;
        /// <summary>
        /// These four boxes repeat the names PMRepairCost, PMTotalCost, PMReplaceCost and
        /// PMAnnualisedSum with a trailing 2. Code that fills or lays out one set by name does not
        /// touch the other.
        /// </summary>
        private System.Windows.Forms.TextBox PMRepairCost2;
        private System.Windows.Forms.TextBox PMTotalCost2;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.TextBox PMReplaceCost2;
        private System.Windows.Forms.TextBox PMAnnualisedSum2;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel6;
        private System.Windows.Forms.Label label39;
        private System.Windows.Forms.Label label40;
        private System.Windows.Forms.TextBox DHCompliant;
        private System.Windows.Forms.TextBox DHCost;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox DHNonCompliant;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel7;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.TextBox EEEIRating;
        private System.Windows.Forms.TextBox EEEnergyCost;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.TextBox EESapRating;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel8;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.TextBox PMRepairCost;
        private System.Windows.Forms.TextBox PMTotalCost;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.TextBox PMReplaceCost;
        private System.Windows.Forms.TextBox PMAnnualisedSum;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripMenuItem ShowSummaryWindowToolStripMenuItem;
        private System.Windows.Forms.TextBox PropertyFilterDescription;
        /// <summary>
        /// Follows the same lifetime rule as contextMenuAddressList: as a component outside the
        /// Controls collection, it is freed only through components or an explicit Dispose.
        /// </summary>
        private System.Windows.Forms.ContextMenuStrip contextFilterCriteria;
        private System.Windows.Forms.ToolStripMenuItem showPropertiesContainingToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
        private System.Windows.Forms.PictureBox pictureBox2;
        private System.Windows.Forms.Label labelProgress;
        private System.Windows.Forms.ToolStripMenuItem lifeEnergySAP2001ToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem rdSAP2005ToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem downloadLodgedEPCsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem updateBoilerDatabaseToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemReport;
        private System.Windows.Forms.ToolStripMenuItem listPropertiesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem listPropertiesWithNotesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem listPropertiesWithEnergyRatingsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem listOfPropertiesWithComplianceToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator5;
        private System.Windows.Forms.ToolStripMenuItem homeFinderToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem editHomeFinderTemplateToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem rdSAP2005RdSAP2001RelationshipToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem rdSAP2005ComparisionToolStripMenuItem1;
        private System.Windows.Forms.ToolStripButton toolStripEcohomes;
        private System.Windows.Forms.ToolStripMenuItem fireDescriptionsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem assessmentTypesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem hazardsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem riskProtectionsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem trainingToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem MenuItemCloning;
        private System.Windows.Forms.ToolStripButton toolStripFireAssessments;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemCustomReports;
        private System.Windows.Forms.ToolStripMenuItem PasteUprnsToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator webServiceStripSeparator;
        private System.Windows.Forms.ToolStripMenuItem sendViaWebServiceToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem receiveViaWebServiceToolStripMenuItem;
        private System.Windows.Forms.ToolStripButton toolStripWaterAssessments;
        private System.Windows.Forms.ToolStripMenuItem waterDescriptionsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem listPropertiesWithAttachedSurveysToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem showReviewNotificationOnLoginToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemCostModelling;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator7;
        private System.Windows.Forms.Button buttonCustomFilter;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem2;
        private System.Windows.Forms.ToolStripMenuItem customFiltersToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem classicFilterToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem manageCustomFiltersToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem clearFiltersToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator8;
        private System.Windows.Forms.ColumnHeader propertyRankingColumnHeader;
        private System.Windows.Forms.ToolStripButton toolStripPropertyAppraissal;
        private System.Windows.Forms.ToolStripMenuItem autoRankToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem rankPropertiesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem CustomFiltersMenuItem;
        private System.Windows.Forms.ToolStripButton toolStripButtonCyclicalMaintenance;
        private System.Windows.Forms.ToolStripMenuItem contractorsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem3;
        private System.Windows.Forms.ToolStripMenuItem omniledgerToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem ratesUpliftToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem pMAuditComparisonToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem orchardArcHouseToolStripMenuItem;
        private System.Windows.Forms.ToolStripButton toolStripRdSAP2009;
        private System.Windows.Forms.ToolStripMenuItem rdSAP2009ToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem Update2009BoilerDatabaseToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem rdSap2009RatingsReport;
        private System.Windows.Forms.ToolStripMenuItem CiHAToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem CiHA1ToolStripMenuItem;
        private System.Windows.Forms.GroupBox groupBox5;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel3;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox EE5EIRating;
        private System.Windows.Forms.TextBox EE5EnergyCost;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox EE5SapRating;
        /// <summary>
        /// Declared as a ToolStripSeparator despite its menu-item style name, so it draws a divider
        /// and cannot be clicked or hold sub-items.
        /// </summary>
        private System.Windows.Forms.ToolStripSeparator toolStripMenuItem4;
        private System.Windows.Forms.ToolStripMenuItem projectManagementToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem projectManagementSettingsToolStripMenuItem;
        private System.Windows.Forms.ToolStripButton toolStripRdSAP2009_991;
        private System.Windows.Forms.ToolStripMenuItem updateBoilerDatabase991ToolStripMenuItem;
        private System.Windows.Forms.GroupBox groupBox6;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel9;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.TextBox RdSap2009_991ERating;
        private System.Windows.Forms.TextBox RdSap2009_991EnergyCost;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.TextBox RdSap2009_991SapRating;
        private System.Windows.Forms.ToolStripMenuItem iTDataSupportToolStripMenuItem;

        #endregion

        #region Thread Variables

        /// <summary>
        /// A Thread object can be started only once. Running the same work again needs a new Thread
        /// assigned to this field, and starting the old one a second time throws
        /// ThreadStateException.
        /// </summary>
        private System.Threading.Thread PropertyAddressList;
        /// <summary>
        /// ListViewItem objects can be built on any thread, but adding them to a ListView must
        /// happen on the thread that created the control. Otherwise the control raises a
        /// cross-thread exception when that checking is on, as it is by default under the debugger.
        /// </summary>
        private System.Windows.Forms.ListViewItem[] AddressList;

        #endregion

        #region Class Variables

        /// <summary>
        /// Defaults to false until assigned.
        /// </summary>
        private bool  CloseApplication;
        /// <summary>
        /// Holds a reference to a separate Form instance. The Dispose override below does not touch
        /// it, so its lifetime is not tied to the components container.
        /// </summary>
        private FormReviewNotification ReviewForm; 

        UpdateHandler gd;
        ClearHandler ge;
        /// <summary>
        /// Common resolves to Lifespan.Common because the class is declared inside namespace
        /// Lifespan, so the field's type is Lifespan.Common.SQLServer.
        /// </summary>
        private Common.SQLServer server;

        #endregion

        #region Class Methods

        /// <summary>
        /// disposing is true when called through Dispose() and false when called from a finalizer.
        /// Only in the true case is it correct to touch other managed objects, which is why
        /// components is released only then. base.Dispose runs in both cases so the Form still
        /// frees its window handle and, when disposing, its child controls. Skipping that call
        /// would leak the handle.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Holds 0, the int default, until first assigned, so any read before then sees 0 rather
        /// than a real code.
        /// </summary>
        private int currentPropertyCode;
        private System.Threading.Thread t;

        #endregion Class Methods

    }
}
