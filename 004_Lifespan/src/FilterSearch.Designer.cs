using System.Windows.Forms;

namespace Lifespan
{
    public partial class FilterSearch : Form
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private GroupBox groupBox1;
        private RadioButton radioLookupDistrict;
        private RadioButton radioSubsetAll;
        private RadioButton radioLookupSurveyorName;
        private RadioButton radioLookupConsultantName;
        private RadioButton radioLookupSurveyDate;
        private RadioButton radioLookupPostCode;
        private RadioButton radioLookupTown;
        private RadioButton radioLookupStreet;
        private RadioButton radioLookupAddressContains;
        private RadioButton radioLookupUPRN;
        private RadioButton radioLookupAnalysis4;
        private RadioButton radioLookupAnalysis3;
        private RadioButton radioLookupAnalysis2;
        private RadioButton radioLookupAnalysis1;
        private RadioButton radioLookupArchetype;
        private RadioButton radioLookupBlock;
        private RadioButton radioLookupEstate;
        private ComboBox comboSubsetTypesSelector;
        private Label labelSubsetTypesDropdownCaption;
        private RadioButton radioSubSetunselected;
        private RadioButton radioSubsetSelected;
        private GroupBox groupBox2;
        private RadioButton radioAttributeTypeHHSRS;
        private RadioButton radioAttributeTypeEnergyEfficiency;
        private RadioButton radioAttributeTypeDecentHomes;
        private RadioButton radioAttributeTypeSurveyorName;
        private RadioButton radioAttributeTypeSpecialistSurvey;
        private RadioButton radioButton48;
        private RadioButton radioEIRatingLess;
        private RadioButton radioEIRatingGreater;
        private RadioButton radioSAPRatingLess;
        private RadioButton radioSAPRatingGreater;
        private RadioButton radioAttributeTypeReplacementMaterials;
        private RadioButton radioAttributeTypeCurrentMaterials;
        private RadioButton radioAttributeTypeComponentName;
        private RadioButton radioAttributeTypePropertyAttribute;
        private RadioButton radioButton57;
        private RadioButton radioButton20;
        private RadioButton radioButton21;
        private RadioButton radioButton22;
        private RadioButton radioButton23;
        private RadioButton radioButton24;
        private RadioButton radioButton25;
        private RadioButton radioButton26;
        private RadioButton radioButton27;
        private RadioButton radioButton28;
        private RadioButton radioButton29;
        private RadioButton radioButton30;
        private RadioButton radioButton31;
        private RadioButton radioButton32;
        private RadioButton radioButton33;
        private RadioButton radioButton34;
        private RadioButton radioButton35;
        private RadioButton radioButton36;
        private RadioButton radioButton37;
        private RadioButton radioButton38;
        private ComboBox comboAttributeTypeValue;
        private Label labelAttributeTypeValue;
        private ComboBox comboAttributeTypeName;
        private Label labelAttributeTypeName;
        private GroupBox groupBox5;
        private Button buttonAssetTypesExcludeAll;
        private CheckBox ExcludeOther;
        private CheckBox ExcludeTransfered;
        private CheckBox ExcludeExpired2;
        private CheckBox ExcludeExpired1;
        private CheckBox ExcludeSold;
        private CheckBox ExcludeLeased;
        private CheckBox ExcludeDemolished;
        private GroupBox groupBox4;
        private Button buttonAssetTypesAll2;
        private CheckBox IncludeCloned;
        private CheckBox IncludeAddressOnly;
        private CheckBox IncludeSurveyed;
        private CheckBox IncludePartial;
        private GroupBox groupBox3;
        private Button buttonAssetTypesAll1;
        private CheckBox IncludeRoom;
        private CheckBox IncludeDwelling;
        private CheckBox IncludeBlock;
        private CheckBox IncludeEstate;
        private Button buttonFind;
        private Button buttonCancel;
        private ComboBox comboEnergyValue;
        private ComboBox comboEnergyComparison;
        private ComboBox comboEnergyAttribute;
        private ComboBox comboEnergyCategory;
        private Label label6;
        private ComboBox comboEnergyAnd;
        private Label label5;
        private Label label4;
        private Label label3;
        private Label label1;
        private Label label7;
        private Label label10;
        private Label label8;
        private ComboBox HHSRStype;
        private Label label9;
        private ComboBox HHSRSgroup;
        private ComboBox HHSRSattribute;
        private ComboBox HHSRSvalue;
        private Label label11;
        private Label label12;
        private Label label13;
        private ComboBox WHQSType;
        private Label label14;
        private ComboBox WHQSGroup;
        private ComboBox WHQSAttribute;
        private ComboBox WHQSValue;
        private Label label15;
        private Label label16;
        private Label DHAttributePrompt;
        private ComboBox DHType;
        private Label label18;
        private ComboBox DHGroup;
        private ComboBox DHAttribute;
        private ComboBox DHValue;
        private Lifespan.Custom_Controls.DynamicTabControl dynamicTabControl1;
        private TabPage tabPage4;
        private TabPage tabPage5;
        private TabPage tabPage6;
        private TabPage tabPageDecentHomes;
        private TabPage tabPageEnergy;
        private TabPage tabPageWHQS;
        private TabPage tabPageHHSRS;
        private Button buttonClearFilter;
        private CheckBox checkBoxClassicSearch;
        private CheckBox IncludeEditedCopy;
        private RadioButton radioSAPCloneType;
        private RadioButton radioAttributeTypeEcohomesXB;
        private RadioButton radioAttributeTypeFire;
        private TabPage tabPageFire;
        private TabControl tabPageFirePages;
        private TabPage tabPageSummary;
        private TabPage tabPageFireAssessment;
        private ComboBox comboBoxFireAssessmentCriteria2;
        private Label label20;
        private ComboBox comboBoxFireAssessmentValue;
        private Label label19;
        private ComboBox comboBoxFireAssessmentCriteria1;
        private Label label17;
        private Label label2;
        private ComboBox comboBoxFireAssessmentType;
        private ComboBox comboBoxFireSummaryValue;
        private Label label21;
        private Label label22;
        private ComboBox comboBoxFireSummaryType;
        private Label label23;
        private TextBox textBoxFireSummaryFieldContains;
        private Label label24;
        private DateRangeDialog.DateRange SurveyDateRange;
        private FilterSearch.ReloadSearchResults reloadSearchResults;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
