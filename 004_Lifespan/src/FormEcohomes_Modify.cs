/*
 * Declares the fields of a Windows Forms dialog and releases its component container when the form
 * is disposed. The control fields are never assigned here, so each one holds null until it is
 * assigned. Input is spread over eight tab pages inside tabControl1, each page with its own
 * TableLayoutPanel, and the items are grouped by the prefixes Man, Ene, Tra, Pol, Wat, Hea and
 * Was, with Ene covering the second and third pages. Most items appear as a TextBox, a sibling
 * TextBox with the Av suffix and a checkbox with the Compliant suffix, and every prefix has a
 * Total and TotalAv pair. Outside the tabs sit header combo boxes, an assessment date, a comments
 * box, the grand Total and TotalAv, an urban/rural radio pair and Save and Cancel buttons, along
 * with a property code, an edit mode and two boolean flags.
 */
using System.Windows.Forms;
using static Lifespan.Core.Utilities;
using Lifespan.Custom_Controls;

namespace Lifespan
{
	public partial class FormEcohomes_Modify : Form
	{
		#region Private Variables

		/// <summary>
		/// Container for non-visual components registered with the form. It starts as null, which
		/// is why Dispose checks it before calling Dispose on it.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		/// <summary>
		/// Holds tabPage1 through tabPage8. The fields that follow are grouped after each page by
		/// prefix, but the order of declaration does not place a control on a page.
		/// </summary>
		private System.Windows.Forms.TabControl tabControl1;
		private System.Windows.Forms.TabPage tabPage1;
		private TableLayoutPanel tableLayoutPanelTab1;
		/// <summary>
		/// Compliance boxes at option level, like this one, are plain CheckBox. Several item-level
		/// ones, such as Man1bCompliant and Man4aCompliant, are EnhancedCheckBox, so the Compliant
		/// fields are not all of one type.
		/// </summary>
		private CheckBox Man1bOption1Compliant;
		private DottedLine dottedLine2;
		private Label label20;
		private Label label21;
		private Label label23;
		private Label label22;
		private Label label24;
		private Label labelR1_1;
		private CheckBox Man1aCompliant;
		/// <summary>
		/// Man1a and Man1aAv form the usual pair for a sub-item: the bare name plus the same name
		/// with the Av suffix. Man1aCompliant, declared just above, completes the set.
		/// </summary>
		private TextBox Man1a;
		private TextBox Man1aAv;
		private DottedLine dottedLine1;
		private EnhancedCheckBox Man1bCompliant;
		private TextBox Man1b;
		private System.Windows.Forms.TextBox Man2a;
		private System.Windows.Forms.TextBox Man2b;
		private System.Windows.Forms.TextBox Man3a;
		private System.Windows.Forms.TextBox Man3b;
		private TextBox Man1bAv;
		private System.Windows.Forms.TextBox Man2aAv;
		private System.Windows.Forms.TextBox Man2bAv;
		private System.Windows.Forms.TextBox Man3aAv;
		private System.Windows.Forms.TextBox Man3bAv;
		/// <summary>
		/// Man1b has two options, Man1bOption1 and Man1bOption2. Each option has its own TextBox,
		/// Av TextBox and CheckBox, so option-level and item-level fields sit next to each other.
		/// </summary>
		private TextBox Man1bOption1;
		private Label label4;
		private Label labelR1_2;
		private Label labelR1_3;
		private CheckBox Man1bOption2Compliant;
		private Label label5;
		private Label label6;
		private Label label7;
		private Label label8;
		private Label label9;
		private Label label10;
		private Label label11;
		/// <summary>
		/// Man4a splits into Option1a, Option1b and Option2. Each of these has an Av partner, and
		/// their Compliant checkboxes are declared further down with the other plain CheckBox
		/// fields.
		/// </summary>
		private System.Windows.Forms.TextBox Man4aOption1a;
		private System.Windows.Forms.TextBox Man4aOption1aAv;
		private System.Windows.Forms.TextBox Man4aOption1b;
		private System.Windows.Forms.TextBox Man4aOption1bAv;
		private System.Windows.Forms.TextBox Man4aOption2;
		private System.Windows.Forms.TextBox Man4aOption2Av;
		private Label label12;
		private Label label13;
		private Label label14;
		private Label label15;
		private Label label16;
		private Label label19;
		private DottedLine dottedLine3;
		/// <summary>
		/// Section totals for the Man items. The other prefixes follow the same Total and TotalAv
		/// naming.
		/// </summary>
		private System.Windows.Forms.TextBox ManTotalAv;
		private System.Windows.Forms.TextBox ManTotal;
		private Label label25;
		private System.Windows.Forms.TextBox Man1bOption2;
		/// <summary>
		/// Item-level fields Man1 to Man4, each with an Av partner. They sit one level above the
		/// lettered sub-items, such as Man1a and Man1b.
		/// </summary>
		private System.Windows.Forms.TextBox Man1;
		private System.Windows.Forms.TextBox Man1Av;
		private System.Windows.Forms.TextBox Man2;
		private System.Windows.Forms.TextBox Man2Av;
		private System.Windows.Forms.TextBox Man3;
		private System.Windows.Forms.TextBox Man3Av;
		private System.Windows.Forms.TextBox Man4;
		private System.Windows.Forms.TextBox Man4Av;
		private System.Windows.Forms.TextBox Man1bOption1Av;
		private System.Windows.Forms.TextBox Man1bOption2Av;
		private System.Windows.Forms.Label label105;
		private EnhancedCheckBox Man4aCompliant;
		private TextBox Man4a;
		private TextBox Man4aAv;
		/// <summary>
		/// Second tab. It holds the Ene1 sub-items a to f and Ene2 a to d. It has no EneTotal,
		/// because that pair is declared with the third tab.
		/// </summary>
		private System.Windows.Forms.TabPage tabPage2;
		private TableLayoutPanel tableLayoutPanelTab2;
		private Label label44;
		private DottedLine dottedLine4;
		private System.Windows.Forms.Label label28;
		private System.Windows.Forms.Label label29;
		private System.Windows.Forms.Label label30;
		private System.Windows.Forms.Label label31;
		private System.Windows.Forms.Label label32;
		private DottedLine dottedLine5;
		private EnhancedCheckBox Ene1aCompliant;
		private EnhancedCheckBox Ene1bCompliant;
		private TextBox Ene1a;
		private TextBox Ene1b;
		private TextBox Ene1c;
		private TextBox Ene1aAv;
		private TextBox Ene1bAv;
		private TextBox Ene1cAv;
		/// <summary>
		/// Ene1a, Ene1b and Ene1e have numbered options. Ene1b and Ene1e have three options each,
		/// and Ene1a has two.
		/// </summary>
		private TextBox Ene1aOption1;
		private System.Windows.Forms.TextBox Ene1aOption1Av;
		private Label label34;
		private Label label35;
		private Label label36;
		private System.Windows.Forms.Label label39;
		private System.Windows.Forms.Label label40;
		private TextBox Ene1eOption1;
		private TextBox Ene1eOption1Av;
		private TextBox Ene1eOption2;
		private TextBox Ene1eOption2Av;
		private TextBox Ene1eOption3;
		private TextBox Ene1eOption3Av;
		private System.Windows.Forms.Label label45;
		private System.Windows.Forms.Label label46;
		private System.Windows.Forms.Label label47;
		private System.Windows.Forms.Label label48;
		private System.Windows.Forms.Label label49;
		private System.Windows.Forms.Label label50;
		private TextBox Ene1aOption2;
		private TextBox Ene1aOption2Av;
		private Label label33;
		private Label label53;
		private Label label38;
		private Label label55;
		private System.Windows.Forms.Label label54;
		private TextBox Ene1bOption1;
		private TextBox Ene1bOption2;
		private TextBox Ene1bOption3;
		private TextBox Ene1bOption1Av;
		private TextBox Ene1bOption2Av;
		private TextBox Ene1bOption3Av;
		private Label label56;
		private Label label57;
		private Label label41;
		private EnhancedCheckBox Ene1eCompliant;
		private TextBox Ene1d;
		private TextBox Ene1dAv;
		private TextBox Ene1e;
		private TextBox Ene1eAv;
		private TextBox Ene1;
		private TextBox Ene1Av;
		private Label label42;
		private TextBox Ene2;
		private TextBox Ene2Av;
		private System.Windows.Forms.Label label51;
		private Label label43;
		private System.Windows.Forms.Label label52;
		private TextBox Ene2a;
		private TextBox Ene2aAv;
		private TextBox Ene2b;
		private TextBox Ene2bAv;
		private TextBox Ene2c;
		private TextBox Ene2cAv;
		private TextBox Ene2d;
		private TextBox Ene2dAv;
		private TextBox Ene1f;
		private TextBox Ene1fAv;
		/// <summary>
		/// Third tab. It continues the Ene prefix with items Ene3 to Ene6 and holds the EneTotal
		/// and EneTotalAv pair for the whole Ene section.
		/// </summary>
		private System.Windows.Forms.TabPage tabPage3;
		private TableLayoutPanel tableLayoutPanelTab3;
		private DottedLine dottedLine6;
		private Label label60;
		private Label label61;
		private Label label62;
		private Label label63;
		private Label label64;
		private DottedLine dottedLine7;
		private EnhancedCheckBox Ene3aCompliant;
		private TextBox Ene3a;
		private TextBox Ene5a;
		private TextBox Ene3aAv;
		private System.Windows.Forms.TextBox Ene5aAv;
		private System.Windows.Forms.TextBox Ene3aOption1;
		private System.Windows.Forms.TextBox Ene3aOption1Av;
		private System.Windows.Forms.Label label65;
		private Label label66;
		private Label label67;
		private Label label69;
		private Label label72;
		private System.Windows.Forms.TextBox Ene3aOption2;
		private System.Windows.Forms.TextBox Ene3aOption2Av;
		private Label label76;
		private Label label77;
		private TextBox Ene4aOption1;
		private TextBox Ene4aOption2;
		private TextBox Ene4aOption1Av;
		private TextBox Ene4aOption2Av;
		private Label label81;
		private Label label82;
		private TextBox Ene6a;
		private TextBox Ene6aAv;
		private TextBox Ene6b;
		private TextBox Ene6bAv;
		private TextBox Ene3;
		private TextBox Ene3Av;
		private Label label88;
		private Label label84;
		private TextBox Ene3b;
		private TextBox Ene3bAv;
		private TextBox Ene4;
		private TextBox Ene4Av;
		private Label label78;
		private Label label79;
		private TextBox Ene5;
		private TextBox Ene5Av;
		private System.Windows.Forms.TextBox Ene6;
		private System.Windows.Forms.TextBox Ene6Av;
		private DottedLine dottedLine8;
		private Label label59;
		private TextBox EneTotal;
		private TextBox EneTotalAv;
		private Label label227;
		private TextBox Ene4a;
		private TextBox Ene4aAv;
		/// <summary>
		/// Unlike the items around them, these two TextBoxes have no Av or Compliant partner.
		/// </summary>
		private TextBox Ene4CurrentRdSapValue;
		private TextBox Ene4TypicalSapRating;
		/// <summary>
		/// Fourth tab. It splits Tra1 into an Urban branch with options 1 and 2 and a Rural branch
		/// with options 1 to 4. Each branch has its own headings and separate "or" labels between
		/// the options.
		/// </summary>
		private System.Windows.Forms.TabPage tabPage4;
		private TableLayoutPanel tableLayoutPanelTab4;
		private DottedLine dottedLine9;
		private Label label71;
		private Label label73;
		private Label label74;
		private Label label75;
		private Label label80;
		private DottedLine dottedLine10;
		private TextBox Tra1RuralOption1;
		private TextBox Tra1RuralOption1Av;
		private TextBox Tra1UrbanOption1;
		private TextBox Tra1UrbanOption1Av;
		private Label labelTra1UrbanOption1;
		private Label labelTra1UrbanOption2;
		private Label labelTra1UrbanOption2or;
		private TextBox Tra1UrbanOption2;
		private TextBox Tra1UrbanOption2Av;
		private TextBox Tra1RuralOption3;
		private TextBox Tra1RuralOption3Av;
		private TextBox Tra1;
		private TextBox Tra1Av;
		private Label labelTra1Rural;
		private TextBox Tra1Rural;
		private TextBox Tra1RuralAv;
		private DottedLine dottedLine11;
		private Label label99;
		private TextBox TraTotal;
		private TextBox TraTotalAv;
		private Label labelTra1Urban;
		private Label labelTra1RuralOption3;
		/// <summary>
		/// Both branches have their own item-level compliance box, sub-total TextBox and Av
		/// partner: Tra1Urban and Tra1Rural.
		/// </summary>
		private EnhancedCheckBox Tra1UrbanCompliant;
		private EnhancedCheckBox Tra1RuralCompliant;
		private TextBox Tra1Urban;
		private TextBox Tra1UrbanAv;
		private Label labelTra1RuralOption3or;
		private Label labelTra1RuralOption4or;
		private Label labelTra1RuralOption4;
		private TextBox Tra1RuralOption4;
		private TextBox Tra1RuralOption4Av;
		/// <summary>
		/// Fifth tab. It holds the single Pol1a item with two options, the Pol1 item-level pair and
		/// the PolTotal pair.
		/// </summary>
		private TabPage tabPage5;
		private TableLayoutPanel tableLayoutPanelTab5;
		private TextBox Pol1aAv;
		private TextBox Pol1a;
		private EnhancedCheckBox Pol1aCompliant;
		private DottedLine dottedLine12;
		private Label label93;
		private Label label94;
		private Label label96;
		private Label label97;
		private Label label98;
		private DottedLine dottedLine13;
		private TextBox Pol1aOption1;
		private TextBox Pol1aOption1Av;
		private Label label100;
		private TextBox Pol1;
		private TextBox Pol1Av;
		private DottedLine dottedLine14;
		private Label label104;
		private TextBox PolTotal;
		private TextBox PolTotalAv;
		private Label label101;
		private Label label102;
		private TextBox Pol1aOption2;
		private TextBox Pol1aOption2Av;
		private System.Windows.Forms.Label label228;
		/// <summary>
		/// Sixth tab. It holds the Wat1 sub-items a to i, where only Wat1c has numbered options,
		/// plus Wat2 and Wat2a and the WatTotal pair.
		/// </summary>
		private TabPage tabPage6;
		private TableLayoutPanel tableLayoutPanelTab6;
		private DottedLine dottedLine15;
		private Label label106;
		private Label label107;
		private Label label108;
		private Label label109;
		private Label label110;
		private Label label111;
		private TextBox Wat1a;
		private TextBox Wat1aAv;
		private DottedLine dottedLine16;
		private EnhancedCheckBox Wat1cCompliant;
		private TextBox Wat1b;
		private TextBox Wat1c;
		private TextBox Wat1d;
		private TextBox Wat1e;
		private TextBox Wat1f;
		private TextBox Wat1bAv;
		private TextBox Wat1cAv;
		private TextBox Wat1dAv;
		private TextBox Wat1eAv;
		private TextBox Wat1fAv;
		private Label label112;
		private Label label116;
		private Label label117;
		private Label label119;
		private Label label120;
		private TextBox Wat1h;
		private TextBox Wat1hAv;
		private TextBox Wat1i;
		private TextBox Wat1iAv;
		private DottedLine dottedLine17;
		private TextBox WatTotalAv;
		private TextBox WatTotal;
		private Label label128;
		private Label label129;
		private TextBox Wat1g;
		private TextBox Wat1gAv;
		private TextBox Wat1;
		private TextBox Wat1Av;
		private Label label122;
		private Label label113;
		private Label label114;
		private Label label118;
		private Label label127;
		private Label label121;
		private Label label123;
		private Label label124;
		private TextBox Wat2;
		private TextBox Wat2Av;
		private Label label125;
		private TextBox Wat1cOption1Av;
		private TextBox Wat1cOption1;
		private TextBox Wat1cOption3;
		private TextBox Wat1cOption2Av;
		private TextBox Wat1cOption3Av;
		private TextBox Wat1cOption2;
		private TextBox Wat2aAv;
		private TextBox Wat2a;
		/// <summary>
		/// Seventh tab. It holds the Hea1a, Hea2a and Hea3a sub-items, where Hea3a has four
		/// numbered options, plus their item-level and total pairs.
		/// </summary>
		private System.Windows.Forms.TabPage tabPage7;
		private TableLayoutPanel tableLayoutPanelTab7;
		private DottedLine dottedLine18;
		private Label label126;
		private Label label130;
		private Label label131;
		private Label label132;
		private Label label133;
		private Label label134;
		private TextBox Hea1a;
		private TextBox Hea1aAv;
		private DottedLine dottedLine19;
		private EnhancedCheckBox Hea3aCompliant;
		private TextBox Hea2a;
		private TextBox Hea3a;
		private TextBox Hea3aOption4;
		private TextBox Hea2aAv;
		private TextBox Hea3aAv;
		private TextBox Hea3aOption4Av;
		private Label label135;
		private Label label136;
		private DottedLine dottedLine20;
		private TextBox HeaTotalAv;
		private TextBox HeaTotal;
		private Label label140;
		private TextBox Hea1;
		private TextBox Hea1Av;
		private Label label142;
		private Label label143;
		private Label label144;
		private Label label146;
		private Label label147;
		private TextBox Hea3aOption1Av;
		private TextBox Hea3aOption1;
		private TextBox Hea3aOption3;
		private TextBox Hea3aOption2Av;
		private TextBox Hea3aOption3Av;
		private TextBox Hea3aOption2;
		private Label label151;
		private TextBox Hea2;
		private TextBox Hea2Av;
		private Label label149;
		private TextBox Hea3;
		private TextBox Hea3Av;
		private Label label137;
		private Label label152;
		/// <summary>
		/// Eighth tab. It holds the Was1 sub-items a to d, Was2a with two options, Was3a and the
		/// WasTotal pair.
		/// </summary>
		private System.Windows.Forms.TabPage tabPage8;
		private TableLayoutPanel tableLayoutPanelTab8;
		private DottedLine dottedLine21;
		private Label label139;
		private Label label141;
		private Label label145;
		private Label label148;
		private Label label150;
		private Label label153;
		private TextBox Was1a;
		private TextBox Was1aAv;
		private DottedLine dottedLine22;
		private EnhancedCheckBox Was2aCompliant;
		private TextBox Was2a;
		private TextBox Was3a;
		private TextBox Was2aAv;
		private TextBox Was3aAv;
		private Label label154;
		private DottedLine dottedLine23;
		private TextBox WasTotalAv;
		private TextBox WasTotal;
		private Label label156;
		private TextBox Was1;
		private TextBox Was1Av;
		private Label label157;
		private Label label160;
		private TextBox Was2aOption1Av;
		private TextBox Was2aOption1;
		private TextBox Was3;
		private TextBox Was2aOption2Av;
		private TextBox Was3Av;
		private TextBox Was2aOption2;
		private Label label162;
		private TextBox Was2;
		private TextBox Was2Av;
		private Label label168;
		private Label label167;
		private Label label166;
		private Label label155;
		private Label label158;
		private Label label159;
		private TextBox Was1c;
		private TextBox Was1cAv;
		private TextBox Was1d;
		private TextBox Was1dAv;
		private TextBox Was1b;
		private TextBox Was1bAv;
		/// <summary>
		/// This layout panel is not one of the per-tab panels. It is declared with the header and
		/// footer controls that follow, rather than with a tab.
		/// </summary>
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel3;
		/// <summary>
		/// Free-text comments field. It has no Av or Compliant partner.
		/// </summary>
		private System.Windows.Forms.TextBox Comments;
		private System.Windows.Forms.Label label18;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label17;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label226;
		/// <summary>
		/// Header selections for house type, site reference and age band.
		/// </summary>
		private System.Windows.Forms.ComboBox HouseType;
		private System.Windows.Forms.ComboBox SiteReference;
		private System.Windows.Forms.ComboBox AgeBand;
		/// <summary>
		/// Date picker for the assessment date. It is a DateTimePicker, so it always holds a date
		/// value rather than free text.
		/// </summary>
		private System.Windows.Forms.DateTimePicker AssessmentDate;
		/// <summary>
		/// Save and Cancel buttons for the dialog.
		/// </summary>
		private System.Windows.Forms.Button Save;
		private System.Windows.Forms.Button Cancel;
		private System.Windows.Forms.Label label3;
		/// <summary>
		/// Grand total across all sections. Its Av partner, TotalAv, is declared further down.
		/// </summary>
		private TextBox Total;
		private System.Windows.Forms.Label label27;
		/// <summary>
		/// Urban/rural choice. With the default AutoCheck behaviour, radio buttons in the same
		/// container clear each other, so at most one of radioButtonRural and radioButtonUrban is
		/// checked at a time.
		/// </summary>
		private GroupBox groupBox1;
		private RadioButton radioButtonRural;
		private RadioButton radioButtonUrban;
		/// <summary>
		/// The plain CheckBox compliance boxes for most sections are declared here, away from their
		/// TextBoxes. A change to an item's controls may need edits in both places.
		/// </summary>
		private System.Windows.Forms.CheckBox Man3aCompliant;
		private System.Windows.Forms.CheckBox Man2aCompliant;
		private System.Windows.Forms.CheckBox Man2bCompliant;
		private System.Windows.Forms.CheckBox Man3bCompliant;
		private System.Windows.Forms.CheckBox Man4aOption1aCompliant;
		private System.Windows.Forms.CheckBox Man4aOption1bCompliant;
		private System.Windows.Forms.CheckBox Man4aOption2Compliant;
		private System.Windows.Forms.CheckBox Ene1aOption1Compliant;
		private System.Windows.Forms.CheckBox Ene1aOption2Compliant;
		private System.Windows.Forms.CheckBox Ene1bOption1Compliant;
		private System.Windows.Forms.CheckBox Ene1bOption2Compliant;
		private System.Windows.Forms.CheckBox Ene1bOption3Compliant;
		private System.Windows.Forms.CheckBox Ene1cCompliant;
		private System.Windows.Forms.CheckBox Ene1dCompliant;
		private System.Windows.Forms.CheckBox Ene1eOption1Compliant;
		private System.Windows.Forms.CheckBox Ene1eOption2Compliant;
		private System.Windows.Forms.CheckBox Ene1eOption3Compliant;
		private System.Windows.Forms.CheckBox Ene1fCompliant;
		private System.Windows.Forms.CheckBox Ene2aCompliant;
		private System.Windows.Forms.CheckBox Ene2bCompliant;
		private System.Windows.Forms.CheckBox Ene2cCompliant;
		private System.Windows.Forms.CheckBox Ene2dCompliant;
		private System.Windows.Forms.CheckBox Ene5aCompliant;
		private System.Windows.Forms.CheckBox Ene3aOption1Compliant;
		private System.Windows.Forms.CheckBox Ene3aOption2Compliant;
		private System.Windows.Forms.CheckBox Ene3bCompliant;
		private System.Windows.Forms.CheckBox Ene6aCompliant;
		private System.Windows.Forms.CheckBox Ene6bCompliant;
		private System.Windows.Forms.CheckBox Tra1UrbanOption1Compliant;
		private System.Windows.Forms.CheckBox Tra1UrbanOption2Compliant;
		private System.Windows.Forms.CheckBox Tra1RuralOption1Compliant;
		private System.Windows.Forms.CheckBox Tra1RuralOption3Compliant;
		private System.Windows.Forms.CheckBox Tra1RuralOption4Compliant;
		private System.Windows.Forms.CheckBox Pol1aOption1Compliant;
		private System.Windows.Forms.CheckBox Pol1aOption2Compliant;
		private System.Windows.Forms.CheckBox Wat1aCompliant;
		private System.Windows.Forms.CheckBox Wat1bCompliant;
		private System.Windows.Forms.CheckBox Wat1cOption1Compliant;
		private System.Windows.Forms.CheckBox Wat1cOption2Compliant;
		private System.Windows.Forms.CheckBox Wat1cOption3Compliant;
		private System.Windows.Forms.CheckBox Wat1dCompliant;
		private System.Windows.Forms.CheckBox Wat1eCompliant;
		private System.Windows.Forms.CheckBox Wat1fCompliant;
		private System.Windows.Forms.CheckBox Wat1gCompliant;
		private System.Windows.Forms.CheckBox Wat1hCompliant;
		private System.Windows.Forms.CheckBox Wat1iCompliant;
		private System.Windows.Forms.CheckBox Wat2aCompliant;
		private System.Windows.Forms.CheckBox Hea1aCompliant;
		private System.Windows.Forms.CheckBox Hea2aCompliant;
		private System.Windows.Forms.CheckBox Hea3aOption1Compliant;
		private System.Windows.Forms.CheckBox Hea3aOption2Compliant;
		private System.Windows.Forms.CheckBox Hea3aOption3Compliant;
		private System.Windows.Forms.CheckBox Hea3aOption4Compliant;
		private System.Windows.Forms.CheckBox Was1aCompliant;
		private System.Windows.Forms.CheckBox Was1bCompliant;
		private System.Windows.Forms.CheckBox Was1cCompliant;
		private System.Windows.Forms.CheckBox Was1dCompliant;
		private System.Windows.Forms.CheckBox Was2aOption1Compliant;
		private System.Windows.Forms.CheckBox Was2aOption2Compliant;
		private System.Windows.Forms.CheckBox Was3aCompliant;
		/// <summary>
		/// Av partner of the grand Total, declared away from Total itself.
		/// </summary>
		private TextBox TotalAv;
		private System.Windows.Forms.Label label26;
		/// <summary>
		/// The Tra1 Rural option 2 controls are declared last. Together with options 1, 3 and 4
		/// above, they complete the rural option set.
		/// </summary>
		private System.Windows.Forms.Label labelTra1RuralOption2or;
		private System.Windows.Forms.Label labelTra1RuralOption2;
		private System.Windows.Forms.Label labelTra1RuralOption1;
		private System.Windows.Forms.TextBox Tra1RuralOption2;
		private System.Windows.Forms.TextBox Tra1RuralOption2Av;
		private System.Windows.Forms.CheckBox Tra1RuralOption2Compliant;
		#endregion

		/// <summary>
		/// Starts at 0 when the form is constructed.
		/// </summary>
		private int PropertyCode = 0;
		/// <summary>
		/// Starts as EditMode.Create, so the form is in that mode unless something assigns a
		/// different value.
		/// </summary>
		private EditMode editmode = EditMode.Create;
		private UpdateHandler ah;

		#region User modified/coded variables
		/// <summary>
		/// Both flags start as false when the form is created.
		/// </summary>
		private bool StopEvents = false;
		private bool ForceClosing = false;
		#endregion

		#region Private Methods

		/// <summary>
		/// Standard dispose pattern. When disposing is true, managed resources are released; the
		/// base call always runs, whatever the value of disposing.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// When disposing is false, managed objects must not be touched, so the container is
			// left alone.
			if ( disposing )
			{
				// The container may never have been assigned and still be null, so it is checked
				// before its Dispose is called.
				if(components != null)
					components.Dispose();
			}
			// The base Form disposes its child controls and window handle. Skipping this call
			// would leave those resources behind.
			base.Dispose( disposing );
		}
		#endregion
	}
}
