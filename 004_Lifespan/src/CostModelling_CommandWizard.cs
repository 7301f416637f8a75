/*
 * Dialog that creates or edits one cost model command of three kinds: moving works between years,
 * changing a rate's cost and life, or smoothing costs over a span of years. A LoadFormData
 * overload primes the shared CostModel and CurrentCommand. The Shown handler then fills the year
 * and grouping lists and restores an existing command. Each tab's load reruns the model's standard
 * run and then its enhanced run through a self-removing event chain, then fills a virtual list
 * view from the report table. Every load rewrites the caller's model in place: its start and end
 * years, report groupings and report filters. Ok validates the fields for the chosen type and
 * writes them into CurrentCommand, which the caller reads back.
 */
using System;
using System.Windows.Forms;
using System.Data;
using System.Data.SqlServerCe;
using System.IO;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Custom_Controls;
using Lifespan.Business_Objects;

namespace Lifespan
{
	/// <summary>
	/// One of the two LoadFormData overloads must run before the form is shown, because the Shown
	/// handler reads CurrentModel, CurrentCommand, editmode and modellingCommands without null
	/// checks on them.
	/// </summary>
	public class CostModelling_CommandWizard : System.Windows.Forms.Form
	{
		private Lifespan.Custom_Controls.DynamicTabControl TabControl1;
		private System.Windows.Forms.TabPage TabPageMoveWorks;
		private System.Windows.Forms.TextBox CommandName;
		private System.Windows.Forms.Label label9;
		private DynamicListView ListViewMoveableWorks;
		private System.Windows.Forms.ColumnHeader columnHeader3;
		private System.Windows.Forms.ColumnHeader columnHeader4;
		private System.Windows.Forms.TabPage TabPageChangeRate;
		private System.Windows.Forms.TextBox NewCost;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.TextBox NewLife;
		private DynamicListView ListViewRates;
		private System.Windows.Forms.ColumnHeader columnHeader8;
		private System.Windows.Forms.GroupBox groupBox4;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.ComboBox OriginalYearRangeEnd;
		private System.Windows.Forms.ComboBox NewYear;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.ComboBox OriginalYearRangeStart;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.ColumnHeader columnHeader9;
		private System.Windows.Forms.ComboBox CommandType;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Button LoadWorks;
		private System.Windows.Forms.ColumnHeader columnHeader1;
		private System.Windows.Forms.ColumnHeader columnHeader2;
		private System.Windows.Forms.ColumnHeader columnHeader5;
		private System.Windows.Forms.Button Cancel;
		private System.Windows.Forms.Button Ok;
        private System.Windows.Forms.TabPage TabPageCostSmoothing;
        private DynamicListView ListViewSmoothing;
        private System.Windows.Forms.ColumnHeader columnHeader6;
        private System.Windows.Forms.ColumnHeader columnHeader7;
        private System.Windows.Forms.ColumnHeader columnHeader10;
        private System.Windows.Forms.TextBox SmoothingStartYear;
        private System.Windows.Forms.Button LoadSmoothingWorks;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.ComboBox SmoothingEndYear;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.TextBox ExpectedSmoothingTarget;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.TextBox SelectedRate;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.ComboBox GroupingLevels;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.ComboBox SmoothingGroupingLevels;
        private System.Windows.Forms.Label label10;
        /// <summary>
        /// Create or Update; decides whether the Shown handler restores CurrentCommand's values and
        /// whether list rows start ticked from the saved command.
        /// </summary>
        private Utilities.EditMode editmode;
        /// <summary>
        /// Year range the rates list reloads with; the other tabs overwrite CurrentModel.StartYear
        /// and EndYear, so these keep the range the form was opened with.
        /// </summary>
        private int OverallStartYear;
        private int OverallEndYear;
        private CostModel CurrentModel;
        /// <summary>
        /// The command being built or edited; it is public so the caller can read it after the
        /// dialog returns OK. SaveFormData overwrites its name, type and sub-commands.
        /// </summary>
        public ModellingCommandContainer CurrentCommand;
        /// <summary>
        /// Backing store for the Move Works virtual list: index i holds the item for report row i
        /// after the total row is removed, and each Tag is a MoveWorksCommand.
        /// </summary>
        private ListViewItem[] Works = new ListViewItem[0];
        /// <summary>
        /// Existing commands of the model, scanned only to pick an unused default name.
        /// </summary>
        private ModellingCommandContainerCollection modellingCommands;
        /// <summary>
        /// Backing store for the rates virtual list; each Tag is the row's RatesDataCode as an int,
        /// and sub-items 2 and 3 hold the lookup cost and life.
        /// </summary>
        private ListViewItem[] Rates = new ListViewItem[0];
        private System.Windows.Forms.CheckBox SelectAllMoveWorks;
        private System.Windows.Forms.ContextMenuStrip MoveWorksMenu;
        private System.Windows.Forms.CheckBox SmoothingSelectAll;
        /// <summary>
        /// Backing store for the smoothing list; its index matches the report row, which
        /// SaveFormData relies on when it pairs each row's yearly totals with the item's check
        /// state and SmoothingWorks tag.
        /// </summary>
        private ListViewItem[] CostSmoothingWorks = new ListViewItem[0];
        private System.Windows.Forms.ContextMenuStrip SmoothWorksMenu;
        /// <summary>
        /// Filter keeping rows whose ConditionCode is not the field value for "X"; added to the
        /// model's report filters for the Move Works and Cost Smoothing loads and removed for the
        /// rates load.
        /// </summary>
        private ConventionalFilter ExcludeFutureReplacements;
        /// <summary>
        /// Set while the Shown handler selects a saved grouping, so the grouping
        /// SelectedIndexChanged handlers leave ReportGroupings alone at that moment.
        /// </summary>
        private bool IgnoreGroupingLevelEvents;
        /// <summary>
        /// True only after the second LoadFormData overload; the Move Works list then always shows
        /// a grouping column, even though GroupingLevels is disabled and has no selection.
        /// </summary>
        private bool moveWorksGroupDefaulted;
		private System.ComponentModel.Container components = null;

		public CostModelling_CommandWizard()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

		}

		/// <summary>
		/// Prepares the form to create or edit a command against the whole model. Report groupings
		/// are reset to RatesHeaderCode followed by RatesDataCode, with no property grouping in
		/// front, and the filter object for the Move Works and smoothing loads is built once here.
		/// </summary>
		public void LoadFormData(CostModel cm, ModellingCommandContainer mc,Utilities.EditMode editmode,ModellingCommandContainerCollection modellingCommands)
		{
			// when updating a command we add an old grouping which needs to be removed prior to the run otherwise it
			// will constantly be added on.
			CurrentModel = cm;
			CurrentCommand = mc;
			this.editmode = editmode;
			// The full model range is captured before any load changes CurrentModel's years.
			OverallStartYear = CurrentModel.StartYear;
			OverallEndYear = CurrentModel.EndYear;
            SmoothingStartYear.Text = CurrentModel.StartYear.ToString();
			this.modellingCommands = modellingCommands;
			
			CurrentModel.ReportGroupings.Clear();
			// set up the grouping to just be the whole list of works and not broken down
			// by anything
			DataDictionary.SurveyModuleItem plannedMaintenance = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PlannedMaintenanceData);
			CurrentModel.ReportGroupings.Add(new ConventionalGrouping(plannedMaintenance,plannedMaintenance.GetFieldItem("RatesHeaderCode")));
			CurrentModel.ReportGroupings.Add(new ConventionalGrouping(plannedMaintenance,plannedMaintenance.GetFieldItem("RatesDataCode")));
            // This one instance is kept so later loads can test for it with Contains and take it
            // out with Remove.
            ExcludeFutureReplacements = new ConventionalFilter(DataDictionary.And, plannedMaintenance, plannedMaintenance.GetFieldItem("ConditionCode"), DataDictionary.NotEqualTo, plannedMaintenance.GetFieldItem("ConditionCode").GetFieldValue("X"));
			// Taken out of the model's command list here and not put back by anything in this
			// form; restoring it is left to the caller.
			CurrentModel.ModellingCommands.Remove(CurrentCommand);
		}

		/// <summary>
		/// Prepares the form to create a Move Works command for a year range and grouping chosen by
		/// the caller. The caller's filters replace the model's report filters, and the caller's
		/// grouping goes first in ReportGroupings ahead of RatesHeaderCode and RatesDataCode.
		/// GroupingLevels is disabled so that layout cannot be changed. moveWorksGroupDefaulted
		/// makes the Shown handler fill the years, name the command and load the works at once.
		/// </summary>
		public void LoadFormData(CostModel cm, int yearRangeStart, int yearRangeEnd, CustomFilterCollection moveWorksFilters, ConventionalGrouping moveWorksGrouping, ModellingCommandContainerCollection modellingCommands)
		{
			moveWorksGroupDefaulted = true;
			CurrentModel = cm;
			// The model's filter collection is replaced by the caller's, not merged with it.
			CurrentModel.ReportFilters = moveWorksFilters;
			CurrentCommand = new ModellingCommandContainer();
			CurrentCommand.Grouping = moveWorksGrouping;
			GroupingLevels.Enabled = false;
			editmode = Utilities.EditMode.Create;
			
			// Here the overall range is the caller's range, not the model's, so a later rates load
			// would run over it.
			OverallStartYear = yearRangeStart;
			OverallEndYear = yearRangeEnd;
			CurrentCommand.OriginalYearRangeStart = yearRangeStart;
			CurrentCommand.OriginalYearRangeEnd = yearRangeEnd;
            // The smoothing start still comes from the model's own start year, not from
            // yearRangeStart.
            SmoothingStartYear.Text = CurrentModel.StartYear.ToString();
			this.modellingCommands = modellingCommands;
			CurrentModel.ReportGroupings.Clear();
			CurrentModel.ReportGroupings.Add(moveWorksGrouping);
			DataDictionary.SurveyModuleItem plannedMaintenance = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PlannedMaintenanceData);
			CurrentModel.ReportGroupings.Add(new ConventionalGrouping(plannedMaintenance,plannedMaintenance.GetFieldItem("RatesHeaderCode")));
			CurrentModel.ReportGroupings.Add(new ConventionalGrouping(plannedMaintenance,plannedMaintenance.GetFieldItem("RatesDataCode")));
			ExcludeFutureReplacements = new ConventionalFilter(DataDictionary.And, plannedMaintenance, plannedMaintenance.GetFieldItem("ConditionCode"), DataDictionary.NotEqualTo, plannedMaintenance.GetFieldItem("ConditionCode").GetFieldValue("X"));
		}

		/// <summary>
		/// Runs once the form is visible: fills the year combos and both grouping combos, then
		/// restores an existing command (Update) or sets up a new one (Create). Setting
		/// CommandType.Text selects the matching item of the drop-down list, which fires
		/// CommandType_SelectedIndexChanged and shows the right tab; for "Change a Rate" that also
		/// starts the rates load.
		/// </summary>
		private void CostModelling_CommandWizard_Shown(object sender,System.EventArgs e)
		{
      int i;
      // Each combo gets one entry per model year, inclusive; a model from 2020 to 2049 gives 30
      // entries. Under the second LoadFormData overload these are still the model's years, not the
      // caller's range.
      for (i = CurrentModel.StartYear; i <= CurrentModel.EndYear; i++)
      {
        OriginalYearRangeStart.Items.Add(i);
        OriginalYearRangeEnd.Items.Add(i);
        NewYear.Items.Add(i);
        SmoothingEndYear.Items.Add(i);
      }
			DataDictionary.SurveyModuleItem propertyAddress = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
			// Index 0 is the "None" string; the grouping handlers and the populate methods treat
			// SelectedIndex > 0 as a property grouping being chosen, so this entry must stay
			// first.
			GroupingLevels.Items.Add("None");
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("DistrictCode")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("EstateCode")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("BlockCode")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("ArchetypeCode")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Postcode")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Address1")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Address2")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Town")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("County")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Analysis1Code")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Analysis2Code")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Analysis3Code")));
			GroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Analysis4Code")));
			
			// These are separate ConventionalGrouping objects from those in GroupingLevels, so the
			// two combos share no items.
			SmoothingGroupingLevels.Items.Add("None");
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("DistrictCode")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("EstateCode")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("BlockCode")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("ArchetypeCode")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Postcode")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Address1")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Address2")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Town")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("County")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Analysis1Code")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Analysis2Code")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Analysis3Code")));
			SmoothingGroupingLevels.Items.Add(new ConventionalGrouping(propertyAddress,propertyAddress.GetFieldItem("Analysis4Code")));

			if(editmode==Utilities.EditMode.Update)
			{
				CommandName.Text = CurrentCommand.CommandName;
				if(CurrentCommand.CommandType==ModellingCommandContainer.CommandTypes.MoveWorks)
				{
					// Start is set before end: selecting a start year copies it into the end box
					// through OriginalYearRangeStart_SelectedIndexChanged, so the reverse order
					// would lose the saved end year.
					OriginalYearRangeStart.Text = CurrentCommand.OriginalYearRangeStart.ToString();
					OriginalYearRangeEnd.Text = CurrentCommand.OriginalYearRangeEnd.ToString();
					NewYear.Text = CurrentCommand.NewYear.ToString();
					CommandType.Text = "Move Works";
					if(CurrentCommand.Grouping==null)
					{
						// Selecting "None" is not suppressed, so
						// GroupingLevels_SelectedIndexChanged rebuilds ReportGroupings as just
						// RatesHeaderCode and RatesDataCode.
						GroupingLevels.SelectedIndex = 0; // 'None'
					}
					else
					{
						// With events suppressed, the saved grouping is put in front of the rate
						// groupings by hand; a clone is inserted so the model's list and
						// CurrentCommand do not hold the same object.
						IgnoreGroupingLevelEvents = true;
						GroupingLevels.SelectedItem = CurrentCommand.Grouping;
                        CurrentModel.ReportGroupings.Insert(0, CurrentCommand.Grouping.Clone());
						IgnoreGroupingLevelEvents = false;
						
					}  
					// Reruns the model over the saved range so rows can be ticked from
					// CurrentCommand.MoveWorksCommands when the load completes.
					LoadMoveableWorksListView();
				}
				else if(CurrentCommand.CommandType==ModellingCommandContainer.CommandTypes.CostSmoothing)
				{
                    SmoothingStartYear.Text = CurrentCommand.SmoothingCommand.SmoothingStartYear.ToString();
					SmoothingEndYear.Text = CurrentCommand.SmoothingCommand.SmoothingEndYear.ToString();
					CommandType.Text="Cost Smoothing";
					if(CurrentCommand.Grouping==null)
					{
						SmoothingGroupingLevels.SelectedIndex = 0; // 'None'
					}
					else
					{
						IgnoreGroupingLevelEvents = true;
						SmoothingGroupingLevels.SelectedItem = CurrentCommand.Grouping;
                        CurrentModel.ReportGroupings.Insert(0, CurrentCommand.Grouping.Clone());
						IgnoreGroupingLevelEvents = false;
					}  
					// Rows are ticked from SmoothingCommand.EssentialWorks once this load
					// finishes.
					LoadSmoothingListView();
				}
				else
				{
					// Only the type is set here; the resulting SelectedIndexChanged starts
					// LoadRatesListView, and PopulateRatesListView reselects the saved rate.
					CommandType.Text="Change a Rate";
				}
				// The type of an existing command cannot be changed.
				CommandType.Enabled = false;
			}
			else
			{
				// A caller-supplied range and grouping are loaded straight away, so works can be
				// ticked without pressing Load Works.
				if(moveWorksGroupDefaulted)
				{
					OriginalYearRangeStart.Text = CurrentCommand.OriginalYearRangeStart.ToString();
					OriginalYearRangeEnd.Text = CurrentCommand.OriginalYearRangeEnd.ToString();
					CommandType.Text = "Move Works";
					
					SetDefaultCommandName();
					LoadMoveableWorksListView();
				}
				else
				{
					// A new command starts on the Move Works tab with the other two tabs hidden.
					CommandType.Text = "Move Works";
					TabControl1.ShowOrHide(TabPageMoveWorks,true);
					TabControl1.ShowOrHide(TabPageChangeRate,false);
					TabControl1.ShowOrHide(TabPageCostSmoothing,false);
					CommandName.Focus();
					SetDefaultCommandName();
				}
			}
		}

		/// <summary>
		/// Picks the lowest "CommandN" name, counting N up from 1, that no existing command uses.
		/// With Command1 and Command3 taken, N=1 is rejected and N=2 is free, so the box gets
		/// Command2. An empty collection gives Command1.
		/// </summary>
		private void SetDefaultCommandName()
		{
			// give the object a default name
			int commandNumber=0;
			bool found=false;
			while(!found)
			{
				commandNumber = commandNumber+1;
				bool name_used = false;
				foreach(ModellingCommandContainer cm in modellingCommands)
				{
					if(cm.CommandName=="Command"+commandNumber.ToString())
					{
						name_used=true;
					}
				}
				found = !name_used;
			}
			CommandName.Text = "Command"+commandNumber.ToString();
		}

		/// <summary>
		/// Checks the fields for the chosen command type in a fixed order and stops at the first
		/// failure: it shows a message, switches to the tab holding the bad field, focuses it and
		/// returns false. Returns true only when every check for that type passes.
		/// </summary>
		private bool ValidateFormData()
		{
			if(string.IsNullOrEmpty(CommandType.Text))
			{
				MessageBox.Show("A Command Type must be selected.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
				CommandType.Focus();
				return false;
			}
            if (string.IsNullOrEmpty(CommandName.Text))
            {
                MessageBox.Show("A Name must be entered for this command.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                CommandName.Focus();
                return false;
            }
			if(CommandType.Text=="Move Works")
			{
				// if we are in move works mode need 2 ranges
				if(string.IsNullOrEmpty(OriginalYearRangeStart.Text) 
					|| string.IsNullOrEmpty(OriginalYearRangeEnd.Text))
				{
					MessageBox.Show("You must select a start and end year for the time period.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageMoveWorks;
					OriginalYearRangeStart.Focus();
					return false;
				}
				if(Convert.ToInt32(OriginalYearRangeStart.Text) > Convert.ToInt32(OriginalYearRangeEnd.Text))
				{
					MessageBox.Show("End year for the time period cannot precede the start Year.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageMoveWorks;
					OriginalYearRangeStart.Focus();
					return false;
				}
				// A one-year range moved into that same year would change nothing: 2025 to 2025
				// into 2025 is refused, while 2025 to 2026 into 2025 passes because 2026 still
				// moves.
				if(Convert.ToInt32(OriginalYearRangeStart.Text)==Convert.ToInt32(OriginalYearRangeEnd.Text)
					&& Convert.ToInt32(OriginalYearRangeStart.Text)==Convert.ToInt32(NewYear.Text))
				{
					MessageBox.Show("The year to move works can not be the same as the original year.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageMoveWorks;
					OriginalYearRangeStart.Focus();
					return false;
				}
			}
			if(CommandType.Text=="Change a Rate")
			{
				// we need the rate to be selected and a new cost and new life
				if(editmode==Utilities.EditMode.Create 
					&& ListViewRates.VirtualModeSelectedItems.Count==0)
				{
					MessageBox.Show("You must select an existing rate and then change the cost and/or life.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageChangeRate;
					ListViewRates.Focus();
					return false;
				}
				if(string.IsNullOrEmpty(NewCost.Text)
					|| string.IsNullOrEmpty(NewLife.Text))
				{
					MessageBox.Show("The Cost and Life can not be left blank.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageChangeRate;
					NewCost.Focus();
					return false;
				}
				// Sub-items 2 and 3 are the unit cost and life from the rates lookup; if both new
				// values equal them the command would change nothing. Cost 120 and life 30 entered
				// against a 120/30 rate is refused; 130/30 passes.
				if(ConvertAdapter.ToDouble(NewCost.Text)==ConvertAdapter.ToDouble(ListViewRates.VirtualModeSelectedItems[0].SubItems[2].Text)
					&& ConvertAdapter.ToInt32(NewLife.Text)==ConvertAdapter.ToInt32(ListViewRates.VirtualModeSelectedItems[0].SubItems[3].Text))
				{
					MessageBox.Show("You must change the cost and/or life to model a change to the rates.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageChangeRate;
					NewCost.Focus();
					return false;
				}
				// Life must be whole, so text with a decimal point is refused before the range
				// check below.
				if(NewLife.Text.Contains("."))
				{
					MessageBox.Show("Life must be a whole number greater than zero","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageChangeRate;
					NewCost.Focus();
					return false;
				}
				if(ConvertAdapter.ToDouble(NewCost.Text)<=0 || ConvertAdapter.ToInt32(NewLife.Text)<=0)
				{
					MessageBox.Show("Cost and Life must be greater than zero","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageChangeRate;
					NewCost.Focus();
					return false;
				}
			}
			if(CommandType.Text=="Cost Smoothing")
			{
				if(string.IsNullOrEmpty(SmoothingEndYear.Text))
				{
					MessageBox.Show("You must select an end year for smoothing.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageCostSmoothing;
					SmoothingEndYear.Focus();
					return false;
				}
				// The end year must be at least three years after the start: from 2024 the
				// earliest accepted end is 2027, a four-year window.
				if(Convert.ToInt32(SmoothingEndYear.Text) < Convert.ToInt32(SmoothingStartYear.Text) + 3)
				{
					MessageBox.Show("End year for smoothing must be at least 3 years after the start year.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageCostSmoothing;
					SmoothingEndYear.Focus();
					return false;
				}
				// The smoothing rows were computed with CurrentModel.EndYear set to the end year
				// chosen at load time; if the combo has changed since, the rows no longer match
				// the chosen window, so a reload is asked for.
				if(ConvertAdapter.ToInt32(SmoothingEndYear.Text)!=CurrentModel.EndYear)
				{
					MessageBox.Show("Please reload the list to reflect your new smoothing timeframe before attempting to save","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
					TabControl1.SelectedTab = TabPageCostSmoothing;
					SmoothingEndYear.Focus();
					return false;
				}
			}
			return true;
		}

		/// <summary>
		/// Writes the form into CurrentCommand. All three sub-command slots are reset first, so no
		/// rate, move or smoothing data from an earlier save survives; then only the slot for the
		/// chosen type is filled. It reads the selected rate and the year combos without checks, so
		/// it runs only after ValidateFormData has passed.
		/// </summary>
		private void SaveFormData()
		{
			CurrentCommand.CommandName = CommandName.Text;
			CurrentCommand.IsSwitchedOn = true;

			CurrentCommand.RateCommand = null;
			CurrentCommand.MoveWorksCommands = new MoveWorksCommandCollection();
			CurrentCommand.SmoothingCommand = null;

			if(CommandType.Text=="Change a Rate")
			{
				CurrentCommand.CommandType = ModellingCommandContainer.CommandTypes.RateChange;
				// The rate code comes from the selected row's Tag, the old cost and life from its
				// sub-items 2 and 3, and both lives are narrowed to Int16.
				CurrentCommand.RateCommand = new ChangeRateCommand(ConvertAdapter.ToInt32(ListViewRates.VirtualModeSelectedItems[0].Tag),
					ConvertAdapter.ToDouble(ListViewRates.VirtualModeSelectedItems[0].SubItems[2].Text),
					ConvertAdapter.ToDouble(NewCost.Text),
					ConvertAdapter.ToInt16(ListViewRates.VirtualModeSelectedItems[0].SubItems[3].Text),
					ConvertAdapter.ToInt16(NewLife.Text));
			}
			if(CommandType.Text=="Move Works")
			{
				CurrentCommand.CommandType = ModellingCommandContainer.CommandTypes.MoveWorks;
				CurrentCommand.OriginalYearRangeStart = ConvertAdapter.ToInt32(OriginalYearRangeStart.Text);
				CurrentCommand.OriginalYearRangeEnd = ConvertAdapter.ToInt32(OriginalYearRangeEnd.Text);
				CurrentCommand.NewYear = ConvertAdapter.ToInt32(NewYear.Text);
				// Only ticked rows become commands. Each tagged MoveWorksCommand is reused, and
				// its years are read again from the combos because they may have been changed
				// after the list was loaded.
				foreach(ListViewItem i in Works)
				{
					if(i.Checked)
					{
						MoveWorksCommand mw = (MoveWorksCommand)i.Tag;
						mw.OriginalYearRangeEnd = ConvertAdapter.ToInt32(OriginalYearRangeEnd.Text);
						mw.OriginalYearRangeStart = ConvertAdapter.ToInt32(OriginalYearRangeStart.Text);
						mw.NewYear = ConvertAdapter.ToInt32(NewYear.Text);
						CurrentCommand.MoveWorksCommands.Add(mw);
					}
				}
			}
			if(CommandType.Text=="Cost Smoothing")
			{
				CurrentCommand.CommandType = ModellingCommandContainer.CommandTypes.CostSmoothing;
				// The window starts at CurrentModel.StartYear, which the smoothing load set from
				// SmoothingStartYear, and ends at the chosen end year.
				CurrentCommand.SmoothingCommand = new CostSmoothingCommand(CurrentModel.StartYear,ConvertAdapter.ToInt32(SmoothingEndYear.Text));
				CurrentCommand.SmoothingCommand.EssentialWorks.Clear();

                // Report rows and CostSmoothingWorks items are paired by index; both come from the
                // same smoothing load with the total row removed, so their counts match.
                for (int resultsCounter = 0; resultsCounter < CurrentModel.EnhancedReport.ReportTable.Rows.Count; resultsCounter++)
                {
                    DataRow row = CurrentModel.EnhancedReport.ReportTable.Rows[resultsCounter];

                    SmoothingWorks sw = (SmoothingWorks)(CostSmoothingWorks[resultsCounter].Tag);
                    // An unticked row is pushed out of the window: its works from the start year
                    // to the end year move to the year after the end, e.g. 2024 to 2030 moves into
                    // 2031.
                    if (!CostSmoothingWorks[resultsCounter].Checked)
                    {
                        CurrentCommand.MoveWorksCommands.Add(new MoveWorksCommand(sw.RatesDataCode, sw.Filter,
                            Convert.ToInt32(SmoothingStartYear.Text), Convert.ToInt32(SmoothingEndYear.Text),
                            Convert.ToInt32(SmoothingEndYear.Text) + 1));
                    }
                    else
                    {
                        // A ticked row joins EssentialWorks and is then split by year into the
                        // SmoothingGroup for its filter, which is added if the command does not
                        // already contain it.
                        CurrentCommand.SmoothingCommand.EssentialWorks.Add(sw);
                        
                        SmoothingGroup sg = new SmoothingGroup(sw.Filter);
                        if (!CurrentCommand.SmoothingCommand.Contains(sg))
                        {
                            CurrentCommand.SmoothingCommand.Add(sg);
                        }
                        // One clone of the work is added per year whose ":Total" column is
                        // positive: a row with 2026:Total = 5000 and every other year 0 adds a
                        // single clone with OriginalYear 2026 and TotalCost 5000.
                        for (int counter = CurrentModel.StartYear; counter <= CurrentModel.EndYear; counter++)
                        {
                            // is a booking required in this period for this work?
                            if (ConvertAdapter.ToDouble(row[counter.ToString() + ":Total"]) > 0)
                            {

                                SmoothingWorks sw2 = sw.Clone();
                                sw2.TotalCost = ConvertAdapter.ToDouble(row[counter.ToString() + ":Total"]);
                                sw2.OriginalYear = counter;
                                CurrentCommand.SmoothingCommand[sg].Works.Add(sw2);
                            }

                        }
                    }
                }

				// Smooth() turns the grouped works into MoveWorksCommands, which are added
				// alongside those made for unticked rows.
				foreach(MoveWorksCommand mw in CurrentCommand.SmoothingCommand.Smooth())
				{
					
					CurrentCommand.MoveWorksCommands.Add(mw);
				}
			}
        }


        /// <summary>
        /// The title-bar help button and the F1 request open the same help topic.
        /// </summary>
        private void CostModelling_CommandWizard_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            Utilities.ShowHelp("CostModelling_CommandWizard");
        }

        private void CostModelling_CommandWizard_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("CostModelling_CommandWizard");
        }


        // move works stuff

        private void LoadMoveableWorksListView()
        {
            // Starts a reload of the Move Works list; the list is emptied and taken out of virtual
            // mode first, and PopulateMoveWorksListView switches virtual mode back on when the
            // results arrive through StandardModelComplete2, possibly on another thread.
            ListViewMoveableWorks.VirtualListSize = 0;
            ListViewMoveableWorks.VirtualMode = false;
            ListViewMoveableWorks.Items.Clear();

            // The filter is added once only, however many times the list is reloaded.
            if (!CurrentModel.ReportFilters.Contains(ExcludeFutureReplacements))
                CurrentModel.ReportFilters.Add(ExcludeFutureReplacements);
            // get years for this report:
            CurrentModel.StartYear = ConvertAdapter.ToInt32(OriginalYearRangeStart.Text);
            CurrentModel.EndYear = ConvertAdapter.ToInt32(OriginalYearRangeEnd.Text);
            // The handler is subscribed just before the run and removed by StandardModelComplete2
            // itself, so repeated loads do not stack handlers.
            CurrentModel.StandardModelCompleteEvent += new CostModel.StandardModelComplete(StandardModelComplete2);
            CurrentModel.RunStandardCostModel();
        }

        /// <summary>
        /// Delegate type used to send this handler back onto the form's UI thread.
        /// </summary>
        delegate void StandardModelComplete2Call();
        /// <summary>
        /// First link of the Move Works chain: once the standard run completes, it swaps its own
        /// subscription for EnhancedModelComplete2 and starts the enhanced run. Removing with a new
        /// delegate works because delegates to the same method on the same object compare equal.
        /// </summary>
        public void StandardModelComplete2()
        {
            // When raised off the UI thread the call is repeated synchronously through Invoke, so
            // the model calls and list updates below run on the UI thread.
            if (this.InvokeRequired == true)
            {
                StandardModelComplete2Call d = new StandardModelComplete2Call(StandardModelComplete2);
                this.Invoke(d);
            }
            else
            {
                CurrentModel.StandardModelCompleteEvent -= new CostModel.StandardModelComplete(StandardModelComplete2);
                CurrentModel.EnhancedModelCompleteEvent += new CostModel.EnhancedModelComplete(EnhancedModelComplete2);
                CurrentModel.RunEnhancedCostModel();
            }
        }

        delegate void EnhancedModelComplete2Call();
        /// <summary>
        /// Second link of the Move Works chain: removes itself and fills the list from the enhanced
        /// report. The rates and smoothing tabs use their own chains, so only the loader that
        /// started a run fills a list.
        /// </summary>
        public void EnhancedModelComplete2()
        {
            if (this.InvokeRequired == true)
            {
                EnhancedModelComplete2Call d = new EnhancedModelComplete2Call(EnhancedModelComplete2);
                this.Invoke(d);
            }
            else
            {
                CurrentModel.EnhancedModelCompleteEvent -= new CostModel.EnhancedModelComplete(EnhancedModelComplete2);
                PopulateMoveWorksListView();
            }
        }


        /// <summary>
        /// Turns each enhanced-report row into a list item whose Tag is a MoveWorksCommand for that
        /// row. With a property grouping, the item text is the grouping value, sub-item 1 the
        /// RatesHeaderCode value, and the last two sub-items the investment and compliance totals;
        /// without one, the text is the RatesHeaderCode value.
        /// </summary>
        public void PopulateMoveWorksListView()
        {
            // With no rows at all the list stays empty from the load step; a table holding only
            // the total row also ends up as an empty list after the removal below.
            if (CurrentModel.EnhancedReport.ReportTable.Rows.Count == 0)
                return;

            // first row is a total row
            // remove it from the datatable
            CurrentModel.EnhancedReport.ReportTable.Rows.RemoveAt(0);

            Works = new ListViewItem[CurrentModel.EnhancedReport.ReportTable.Rows.Count];

            // A grouping column is shown when the user picked a grouping other than "None" or the
            // caller supplied one.
            bool haveGrouping = ((GroupingLevels.SelectedIndex > 0) || (moveWorksGroupDefaulted));
           
            // Any Grouping column from an earlier load is removed before deciding again, so
            // reloads never add a second one.
            if (ListViewMoveableWorks.Columns[0].Text == "Grouping")
                ListViewMoveableWorks.Columns.RemoveAt(0);
            if (haveGrouping)
                ListViewMoveableWorks.Columns.Insert(0, "Grouping", 100);

            for (int resultsCounter = 0; resultsCounter < CurrentModel.EnhancedReport.ReportTable.Rows.Count; resultsCounter++)
            {
                DataRow row = CurrentModel.EnhancedReport.ReportTable.Rows[resultsCounter];

                // The rate code always comes from the last grouping (RatesDataCode) and the item
                // text from the first, whichever grouping that is.
                int ratesDataCode = ConvertAdapter.ToInt32(row[CurrentModel.EnhancedReport.ReportGroupings[CurrentModel.EnhancedReport.ReportGroupings.Count - 1].FullyQualifiedName]);
                ListViewItem lvi = new ListViewItem(row[CurrentModel.EnhancedReport.ReportGroupings[0].FullyQualifiedName].ToString());

                if (haveGrouping)
                {
                    lvi.SubItems.Add(row[CurrentModel.EnhancedReport.ReportGroupings[1].FullyQualifiedName].ToString());
                }

                double invTotal = 0;
                double compTotal = 0;
                // Each total sums the base and "(Changed)" columns over every report year:
                // investment of 100 and 50 with changed 0 and 20 over two years gives 170.
                for (int counter = CurrentModel.EnhancedReport.StartYear;
                    counter <= CurrentModel.EnhancedReport.EndYear;
                    counter++)
                {
                    invTotal += ConvertAdapter.ToDouble(row[counter.ToString() + ":Investment"])
                        + ConvertAdapter.ToDouble(row[counter.ToString() + ":Investment (Changed)"]);
                    compTotal += ConvertAdapter.ToDouble(row[counter.ToString() + ":Compliance"])
                        + ConvertAdapter.ToDouble(row[counter.ToString() + ":Compliance (Changed)"]);
                }
                lvi.SubItems.Add(invTotal.ToString());
                lvi.SubItems.Add(compTotal.ToString());

                ConventionalFilter cf = null;
                // With a grouping, the command carries a filter for this row's grouping value,
                // built with the grouping field's first comparison option; without one cf stays
                // null.
                if (haveGrouping)
                {
                    // in this case we would want to store the filters for moving works not just the rates data code
                    cf = new ConventionalFilter(DataDictionary.And,
                        CurrentModel.EnhancedReport.ReportGroupings[0].GroupingDataset,
                        CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField,
                        CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField.ComparisonOptions[0],
                        CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField.GetFieldValue(row[CurrentModel.EnhancedReport.ReportGroupings[0].FullyQualifiedName].ToString())
                        );
                }
                MoveWorksCommand mwc = new MoveWorksCommand(ratesDataCode,
                    cf,
                    ConvertAdapter.ToInt32(OriginalYearRangeStart.Text),
                    ConvertAdapter.ToInt32(OriginalYearRangeEnd.Text),
                    ConvertAdapter.ToInt32(NewYear.Text));

                lvi.Tag = mwc;
                // In Update mode a row starts ticked when the saved command already holds an equal
                // MoveWorksCommand, as judged by the collection's Contains.
                if ((editmode == Utilities.EditMode.Update)
                    && (CurrentCommand.MoveWorksCommands.Contains(mwc) == true))
                {
                    lvi.Checked = true;
                }
                Works[resultsCounter] = lvi;
            }

            // Virtual mode is switched back on only after Works is complete, because
            // RetrieveVirtualItem reads from it.
            ListViewMoveableWorks.VirtualMode = true;
            ListViewMoveableWorks.VirtualListSize = CurrentModel.EnhancedReport.ReportTable.Rows.Count;
        }

        /// <summary>
        /// Serves rows straight from Works; VirtualListSize was set to Works.Length, so the index
        /// stays within the array.
        /// </summary>
        private void ListViewMoveableWorks_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            e.Item = Works[e.ItemIndex];
        }

        /// <summary>
        /// Ticks or unticks every row to match Select All. In virtual mode Items[i] returns the
        /// item stored in Works, so the change lands in the array SaveFormData reads; Refresh
        /// repaints the check boxes.
        /// </summary>
        private void SelectAllMoveWorks_CheckedChanged(object sender, EventArgs e)
        {
            for (int counter = 0; counter < ListViewMoveableWorks.Items.Count; counter++)
            {
                ListViewMoveableWorks.Items[counter].Checked = SelectAllMoveWorks.Checked;
            }
            ListViewMoveableWorks.Refresh();
        }

        /// <summary>
        /// Keeps Select All in step with the rows: it ends ticked only if every row is ticked, and
        /// an empty list counts as all ticked.
        /// </summary>
        private void ListViewMoveableWorks_ItemChecked(object sender, ItemCheckedEventArgs e)
        {
            bool allChecked = true;
            for (int counter = 0; counter < ListViewMoveableWorks.Items.Count; counter++)
            {
                if (!ListViewMoveableWorks.Items[counter].Checked)
                {
                    allChecked = false;
                    break;
                }
            }
            // The Select All handler is detached while its box is set; otherwise unticking one row
            // would untick Select All, and its handler would then untick every row.
            SelectAllMoveWorks.CheckedChanged -= new EventHandler(SelectAllMoveWorks_CheckedChanged);

            SelectAllMoveWorks.Checked = allChecked;
            SelectAllMoveWorks.CheckedChanged += new EventHandler(SelectAllMoveWorks_CheckedChanged);
        }

        /// <summary>
        /// Rebuilds the right-click menu for the selected row each time it opens: tick or untick
        /// every row in the same grouping, a separator, then tick or untick every row with the same
        /// works text. Without a grouping the opening is cancelled, and with nothing selected it is
        /// cancelled before any item is built.
        /// </summary>
        private void MoveWorksMenu_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            MoveWorksMenu.Items.Clear();

            bool haveGrouping = ((GroupingLevels.SelectedIndex > 0) || (moveWorksGroupDefaulted));
            if (!haveGrouping)
                e.Cancel = true;

			if(ListViewMoveableWorks.VirtualModeSelectedItems.Count==0)
			{
				e.Cancel = true;
				return;
			}

			// Menu texts start with "Tick" or "Untick"; the click handlers choose the action from
			// that prefix, so the wording must keep it.
			System.Windows.Forms.ToolStripMenuItem tmi = new ToolStripMenuItem("Tick all in grouping '" + ListViewMoveableWorks.VirtualModeSelectedItems[0].Text + "'");
            tmi.Click += new EventHandler(TickGroupingContextMenuItem_Clicked);
            MoveWorksMenu.Items.Add(tmi);
            tmi = new ToolStripMenuItem("Untick all in grouping '" + ListViewMoveableWorks.VirtualModeSelectedItems[0].Text + "'");
            tmi.Click += new EventHandler(TickGroupingContextMenuItem_Clicked);
            MoveWorksMenu.Items.Add(tmi);

            MoveWorksMenu.Items.Add(new ToolStripSeparator());

            tmi = new ToolStripMenuItem("Tick all works '" + ListViewMoveableWorks.VirtualModeSelectedItems[0].SubItems[1].Text + "'");
            tmi.Click += new EventHandler(TickWorksContextMenuItem_Clicked);
            MoveWorksMenu.Items.Add(tmi);
            tmi = new ToolStripMenuItem("Untick all works '" + ListViewMoveableWorks.VirtualModeSelectedItems[0].SubItems[1].Text + "'");
            tmi.Click += new EventHandler(TickWorksContextMenuItem_Clicked);
            MoveWorksMenu.Items.Add(tmi);

        }

        /// <summary>
        /// Ticks or unticks every row whose text equals the selected row's grouping value. "Untick
        /// all..." does not start with "Tick", so StartsWith gives false for it and the matching
        /// rows are unticked.
        /// </summary>
        private void TickGroupingContextMenuItem_Clicked(object sender, EventArgs e)
        {
            // Nothing is done unless the menu was opened over a control.
            if (MoveWorksMenu.SourceControl == null)
                return;

            string grouping = ListViewMoveableWorks.VirtualModeSelectedItems[0].Text;
            ToolStripMenuItem tmi = (ToolStripMenuItem)sender;
            bool tick = (tmi.Text.StartsWith("Tick"));

            for (int counter = 0; counter < ListViewMoveableWorks.Items.Count; counter++)
            {
                if ((tick)
                    && (ListViewMoveableWorks.Items[counter].Text == grouping))
                {
                    ListViewMoveableWorks.Items[counter].Checked = true;
                }
                else
                    if ((!tick) &&
                        (ListViewMoveableWorks.Items[counter].Text == grouping))
                    {
                        ListViewMoveableWorks.Items[counter].Checked = false;
                    }
            }
            ListViewMoveableWorks.Refresh();
        }

        /// <summary>
        /// Same as the grouping version but matches on sub-item 1, which holds the RatesHeaderCode
        /// value when a grouping column is present.
        /// </summary>
        private void TickWorksContextMenuItem_Clicked(object sender, EventArgs e)
        {
            if (MoveWorksMenu.SourceControl == null)
                return;

            string works = ListViewMoveableWorks.VirtualModeSelectedItems[0].SubItems[1].Text;
            ToolStripMenuItem tmi = (ToolStripMenuItem)sender;
            bool tick = (tmi.Text.StartsWith("Tick"));

            for (int counter = 0; counter < ListViewMoveableWorks.Items.Count; counter++)
            {
                if ((tick)
                    && (ListViewMoveableWorks.Items[counter].SubItems[1].Text == works))
                {
                    ListViewMoveableWorks.Items[counter].Checked = true;
                }
                else
                    if ((!tick)
                        && (ListViewMoveableWorks.Items[counter].SubItems[1].Text == works))
                    {
                        ListViewMoveableWorks.Items[counter].Checked = false;
                    }
            }
            ListViewMoveableWorks.Refresh();
        }

        // change rates stuff

        private void LoadRatesListView()
        {
            // Starts a reload of the rates list over the full range the form opened with, and
            // without the ExcludeFutureReplacements filter, so rows that filter would drop are
            // listed too.
            ListViewRates.VirtualListSize = 0;
            ListViewRates.VirtualMode = false;
            ListViewRates.Items.Clear();

            if (CurrentModel.ReportFilters.Contains(ExcludeFutureReplacements))
                CurrentModel.ReportFilters.Remove(ExcludeFutureReplacements);
            CurrentModel.StartYear = OverallStartYear;
            CurrentModel.EndYear = OverallEndYear;
            CurrentModel.StandardModelCompleteEvent += new CostModel.StandardModelComplete(StandardModelComplete);
            CurrentModel.RunStandardCostModel();
        }

        delegate void StandardModelCompleteCall();
        /// <summary>
        /// First link of the rates chain; works like StandardModelComplete2 but leads on to
        /// EnhancedModelComplete.
        /// </summary>
        public void StandardModelComplete()
        {
            if (this.InvokeRequired == true)
            {
                StandardModelCompleteCall d = new StandardModelCompleteCall(StandardModelComplete);
                this.Invoke(d);
            }
            else
            {
                CurrentModel.StandardModelCompleteEvent -= new CostModel.StandardModelComplete(StandardModelComplete);
                CurrentModel.EnhancedModelCompleteEvent += new CostModel.EnhancedModelComplete(EnhancedModelComplete);
                CurrentModel.RunEnhancedCostModel();
            }
        }

        delegate void EnhancedModelCompleteCall();
        /// <summary>
        /// Second link of the rates chain: removes itself, then fills the rates list.
        /// </summary>
        public void EnhancedModelComplete()
        {
            if (this.InvokeRequired == true)
            {
                EnhancedModelCompleteCall d = new EnhancedModelCompleteCall(EnhancedModelComplete);
                this.Invoke(d);
            }
            else
            {
                CurrentModel.EnhancedModelCompleteEvent -= new CostModel.EnhancedModelComplete(EnhancedModelComplete);
                PopulateRatesListView();
            }
        }

        /// <summary>
        /// Builds one item per report row: the RatesHeaderCode value, the row's total over all
        /// years, then the unit cost and life looked up by RatesDataCode in the rates lookup table.
        /// In Update mode it also reselects the saved rate and restores the saved new cost and
        /// life.
        /// </summary>
        public void PopulateRatesListView()
        {
            if (CurrentModel.EnhancedReport.ReportTable.Rows.Count == 0)
                return;
            // first row is a total row
			// remove it from the datatable
			CurrentModel.EnhancedReport.ReportTable.Rows.RemoveAt(0);
            
            Rates = new ListViewItem[CurrentModel.EnhancedReport.ReportTable.Rows.Count];

            // The lookup table is read in full once per load; failures go to
            // Utilities.HandleException and the connection is disposed either way.
            SQLServer thisConnection = Utilities.CreateSqlServer();
            DataTable ratesTable = new DataTable();
            try
            {
                string sqlString = "select \r\n" +
                  "[RatesDataCode],\r\n" +
                  "[Cost],\r\n" +
                  "[Life]\r\n" +
                  "from [Lookup - Rates Data];";
                ratesTable = thisConnection.GetDataTable(sqlString);
            }
            catch (System.Exception error)
            {
                Utilities.HandleException("Unable to load lookup rates.", error);
            }
            finally
            {
                thisConnection.Dispose();
            }

            int selected = -1;

            for (int resultsCounter = 0; resultsCounter < CurrentModel.EnhancedReport.ReportTable.Rows.Count; resultsCounter++)
            {
                DataRow row = CurrentModel.EnhancedReport.ReportTable.Rows[resultsCounter];

                // RatesDataCode is always the last grouping and RatesHeaderCode the one before it;
                // a property grouping chosen on another tab may still sit in front of them.
                int ratesDataCode = ConvertAdapter.ToInt32(row[CurrentModel.EnhancedReport.ReportGroupings[CurrentModel.EnhancedReport.ReportGroupings.Count - 1].FullyQualifiedName]);
                ListViewItem lvi = new ListViewItem(row[CurrentModel.EnhancedReport.ReportGroupings[CurrentModel.EnhancedReport.ReportGroupings.Count - 2].FullyQualifiedName].ToString());
                
				double total = 0;
                for (int counter = CurrentModel.EnhancedReport.StartYear;
                    counter <= CurrentModel.EnhancedReport.EndYear;
                    counter++)
                {
                    // The total adds investment and compliance, base and changed, for every year
                    // in the report.
                    total = total
                        + ConvertAdapter.ToDouble(row[counter.ToString()+":Investment"])
                        + ConvertAdapter.ToDouble(row[counter.ToString()+":Compliance"])
                        + ConvertAdapter.ToDouble(row[counter.ToString() + ":Investment (Changed)"])
                        + ConvertAdapter.ToDouble(row[counter.ToString() + ":Compliance (Changed)"]);
                }
                lvi.SubItems.Add(total.ToString());
                
				// Select filters the in-memory lookup table on the rate code and takes the first
				// match.
				DataRow rateData = ratesTable.Select("[RatesDataCode] = " + ratesDataCode)[0];
                
				lvi.SubItems.Add(rateData["Cost"].ToString());
                lvi.SubItems.Add(rateData["Life"].ToString());
                
				// The code is kept as an int in Tag; SaveFormData converts it back for
				// ChangeRateCommand.
				lvi.Tag = ratesDataCode;

                // Records which row holds the saved rate so it can be selected once the list is
                // live.
                if ((editmode == Utilities.EditMode.Update)
                    && (ratesDataCode == CurrentCommand.RateCommand.RatesDataCode))
                {
                    selected = resultsCounter;
                }
                Rates[resultsCounter] = lvi;
            }
            ListViewRates.VirtualMode = true;
            ListViewRates.VirtualListSize = CurrentModel.EnhancedReport.ReportTable.Rows.Count;

            // Selecting the row may run ListViewRates_SelectedIndexChanged, which writes the
            // lookup cost and life; the saved new values are written afterwards so they are the
            // ones left in the boxes.
            if (selected >= 0)
            {
                ListViewRates.Items[selected].Selected = true;
                NewCost.Text = CurrentCommand.RateCommand.NewCost.ToString();
                NewLife.Text = CurrentCommand.RateCommand.NewLife.ToString();
            }
        }

        private void ListViewRates_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            e.Item = Rates[e.ItemIndex];
        }

        /// <summary>
        /// Copies the selected rate's name, unit cost and life into the edit boxes, so a new
        /// command starts from the current values and ValidateFormData can tell whether anything
        /// changed.
        /// </summary>
        private void ListViewRates_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (ListViewRates.VirtualModeSelectedItems.Count == 0)
                return;
            SelectedRate.Text = ListViewRates.VirtualModeSelectedItems[0].SubItems[0].Text;
            NewCost.Text = ListViewRates.VirtualModeSelectedItems[0].SubItems[2].Text;
            NewLife.Text = ListViewRates.VirtualModeSelectedItems[0].SubItems[3].Text;

        }

        // cost smoothing stuff
        void LoadSmoothingListView()
        {
            // Starts a reload of the smoothing list over SmoothingStartYear to SmoothingEndYear
            // with ExcludeFutureReplacements applied; the model EndYear set here is what
            // ValidateFormData later compares the end combo against.
            ListViewSmoothing.VirtualListSize = 0;
            ListViewSmoothing.VirtualMode = false;
            ListViewSmoothing.Items.Clear();

            if (!CurrentModel.ReportFilters.Contains(ExcludeFutureReplacements))
                CurrentModel.ReportFilters.Add(ExcludeFutureReplacements);
            // get years for this report:
            CurrentModel.StartYear = ConvertAdapter.ToInt32(SmoothingStartYear.Text);
            CurrentModel.EndYear = ConvertAdapter.ToInt32(SmoothingEndYear.Text);
            CurrentModel.StandardModelCompleteEvent += new CostModel.StandardModelComplete(StandardModelComplete3);
            CurrentModel.RunStandardCostModel();
        }

        delegate void StandardModelComplete3Call();
        /// <summary>
        /// First link of the smoothing chain; leads on to EnhancedModelComplete3.
        /// </summary>
        public void StandardModelComplete3()
        {
            if (this.InvokeRequired == true)
            {
                StandardModelComplete3Call d = new StandardModelComplete3Call(StandardModelComplete3);
                this.Invoke(d);
            }
            else
            {
                CurrentModel.StandardModelCompleteEvent -= new CostModel.StandardModelComplete(StandardModelComplete3);
                CurrentModel.EnhancedModelCompleteEvent += new CostModel.EnhancedModelComplete(EnhancedModelComplete3);
                CurrentModel.RunEnhancedCostModel();
            }
        }

        delegate void EnhancedModelComplete3Call();
        /// <summary>
        /// Second link of the smoothing chain: removes itself and fills the smoothing list.
        /// </summary>
        public void EnhancedModelComplete3()
        {
            if (this.InvokeRequired == true)
            {
                EnhancedModelComplete3Call d = new EnhancedModelComplete3Call(EnhancedModelComplete3);
                this.Invoke(d);
            }
            else
            {
                CurrentModel.EnhancedModelCompleteEvent -= new CostModel.EnhancedModelComplete(EnhancedModelComplete3);
                PopulateSmoothingListView();
            }
        }


        /// <summary>
        /// Builds one item per report row with the same columns as the Move Works list, but tags
        /// each with a SmoothingWorks holding a filter and the rate code, and recalculates the
        /// expected target once every item exists.
        /// </summary>
        public void PopulateSmoothingListView()
        {
            if (CurrentModel.EnhancedReport.ReportTable.Rows.Count == 0)
                return;

            // first row is a total row
            // remove it from the datatable
            CurrentModel.EnhancedReport.ReportTable.Rows.RemoveAt(0);

            CostSmoothingWorks = new ListViewItem[CurrentModel.EnhancedReport.ReportTable.Rows.Count];

            // Only the smoothing combo counts here; moveWorksGroupDefaulted plays no part.
            bool haveGrouping = (SmoothingGroupingLevels.SelectedIndex > 0);

            if (ListViewSmoothing.Columns[0].Text == "Grouping")
                ListViewSmoothing.Columns.RemoveAt(0);
            if (haveGrouping)
                ListViewSmoothing.Columns.Insert(0, "Grouping", 100);

            for (int resultsCounter = 0; resultsCounter < CurrentModel.EnhancedReport.ReportTable.Rows.Count; resultsCounter++)
            {
                DataRow row = CurrentModel.EnhancedReport.ReportTable.Rows[resultsCounter];

                int ratesDataCode = ConvertAdapter.ToInt32(row[CurrentModel.EnhancedReport.ReportGroupings[CurrentModel.EnhancedReport.ReportGroupings.Count - 1].FullyQualifiedName]);
                ListViewItem lvi = new ListViewItem(row[CurrentModel.EnhancedReport.ReportGroupings[0].FullyQualifiedName].ToString());

                if (haveGrouping)
                {
                    lvi.SubItems.Add(row[CurrentModel.EnhancedReport.ReportGroupings[1].FullyQualifiedName].ToString());
                }

                double invTotal = 0;
                double compTotal = 0;
                for (int counter = CurrentModel.EnhancedReport.StartYear;
                    counter <= CurrentModel.EnhancedReport.EndYear;
                    counter++)
                {
                    invTotal += ConvertAdapter.ToDouble(row[counter.ToString() + ":Investment"])
                        + ConvertAdapter.ToDouble(row[counter.ToString() + ":Investment (Changed)"]);
                    compTotal += ConvertAdapter.ToDouble(row[counter.ToString() + ":Compliance"])
                        + ConvertAdapter.ToDouble(row[counter.ToString() + ":Compliance (Changed)"]);
                }
                lvi.SubItems.Add(invTotal.ToString());
                lvi.SubItems.Add(compTotal.ToString());

                // Both branches build the same filter from ReportGroupings[0]; with no property
                // grouping that is the RatesHeaderCode grouping, so the filter holds the row's
                // header code value.
                ConventionalFilter cf;
                if (haveGrouping)
                {
					cf = new ConventionalFilter(DataDictionary.And,
						CurrentModel.EnhancedReport.ReportGroupings[0].GroupingDataset,
						CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField,
						CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField.ComparisonOptions[0],
						CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField.GetFieldValue(row[CurrentModel.EnhancedReport.ReportGroupings[0].FullyQualifiedName].ToString())
						);
                }
                else
                {
					cf = new ConventionalFilter(DataDictionary.And,
						CurrentModel.EnhancedReport.ReportGroupings[0].GroupingDataset,
						CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField,
						CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField.ComparisonOptions[0],
						CurrentModel.EnhancedReport.ReportGroupings[0].GroupingField.GetFieldValue(row[CurrentModel.EnhancedReport.ReportGroupings[0].FullyQualifiedName].ToString())
						);
                }
                SmoothingWorks sw = new SmoothingWorks(cf, ratesDataCode, 0);
                lvi.Tag = sw;
				// New commands start with every row ticked, matching Select All's designer default
				// of checked; in Update mode only works saved in EssentialWorks are ticked.
				if(editmode==Utilities.EditMode.Create)
				{
					lvi.Checked = true;
				}
				else if(editmode==Utilities.EditMode.Update && CurrentCommand.SmoothingCommand.EssentialWorks.Contains(sw))
                {
                    lvi.Checked = true;
                }
                CostSmoothingWorks[resultsCounter] = lvi;
            }

            ListViewSmoothing.VirtualMode = true;
            ListViewSmoothing.VirtualListSize = CurrentModel.EnhancedReport.ReportTable.Rows.Count;
            // Recalculated here so the target reflects the rows just loaded.
            CalculateSmoothingTarget();
        }

        /// <summary>
        /// Serves smoothing rows from CostSmoothingWorks by index.
        /// </summary>
        private void ListViewSmoothing_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            e.Item = CostSmoothingWorks[e.ItemIndex];
        }

        /// <summary>
        /// Writes the new check state into the backing array and recalculates the target, then
        /// syncs Select All the same way the Move Works list does, detaching its handler while
        /// setting it.
        /// </summary>
        private void ListViewSmoothing_ItemChecked(object sender, ItemCheckedEventArgs e)
        {
            CostSmoothingWorks[e.Item.Index].Checked = e.Item.Checked;
            CalculateSmoothingTarget();

            bool allChecked = true;

            for (int counter = 0; counter < ListViewSmoothing.Items.Count; counter++)
            {
                if (!ListViewSmoothing.Items[counter].Checked)
                {
                    allChecked = false;
                    break;
                }
            }
            SmoothingSelectAll.CheckedChanged -= new EventHandler(SmoothingSelectAll_CheckedChanged);

            SmoothingSelectAll.Checked = allChecked;
            SmoothingSelectAll.CheckedChanged += new EventHandler(SmoothingSelectAll_CheckedChanged);
        }

        /// <summary>
        /// The target is the truncated yearly average of the investment and compliance totals of
        /// ticked rows, divided by the inclusive year count from the two smoothing boxes. Ticked
        /// totals of 20000 and 15000 over 2024 to 2030 (7 years) give 35000 / 7 = 5000. With
        /// nothing ticked the target is 0.
        /// </summary>
        void CalculateSmoothingTarget()
        {
            double total = 0;
            foreach (ListViewItem lvi in CostSmoothingWorks)
            {
                if (lvi.Checked == true)
                {
                    // The last two sub-items are investment and compliance whether or not a
                    // grouping column is present.
                    total = total + ConvertAdapter.ToDouble(lvi.SubItems[lvi.SubItems.Count - 2].Text)
                        + ConvertAdapter.ToDouble(lvi.SubItems[lvi.SubItems.Count - 1].Text);
                }
            }
            // The divisor uses the end year now in the combo, which differs from the loaded range
            // if the combo was changed after the last load.
            double avg = total / (ConvertAdapter.ToInt32(SmoothingEndYear.Text) - ConvertAdapter.ToInt32(SmoothingStartYear.Text) + 1);
            ExpectedSmoothingTarget.Text = ConvertAdapter.ToString(Math.Truncate(avg));
        }

        /// <summary>
        /// Applies Select All to every row, then repaints and recalculates the target.
        /// </summary>
        private void SmoothingSelectAll_CheckedChanged(object sender, EventArgs e)
        {
            for (int counter = 0; counter < ListViewSmoothing.Items.Count; counter++)
            {
                ListViewSmoothing.Items[counter].Checked = SmoothingSelectAll.Checked;
            }
            ListViewSmoothing.Refresh();
            CalculateSmoothingTarget();
        }

        /// <summary>
        /// Smoothing counterpart of MoveWorksMenu_Opening, wired to the smoothing tick handlers.
        /// </summary>
        private void SmoothWorksMenu_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            SmoothWorksMenu.Items.Clear();

            bool haveGrouping = (SmoothingGroupingLevels.SelectedIndex > 0);
            if (!haveGrouping)
                e.Cancel = true;

			if(ListViewSmoothing.VirtualModeSelectedItems.Count==0)
			{
				e.Cancel = true;
				return;
			}

			System.Windows.Forms.ToolStripMenuItem tmi = new ToolStripMenuItem("Tick all in grouping '" + ListViewSmoothing.VirtualModeSelectedItems[0].Text + "'");
            tmi.Click += new EventHandler(TickSmoothGroupingContextMenuItem_Clicked);
            SmoothWorksMenu.Items.Add(tmi);
            tmi = new ToolStripMenuItem("Untick all in grouping '" + ListViewSmoothing.VirtualModeSelectedItems[0].Text + "'");
            tmi.Click += new EventHandler(TickSmoothGroupingContextMenuItem_Clicked);
            SmoothWorksMenu.Items.Add(tmi);

            SmoothWorksMenu.Items.Add(new ToolStripSeparator());

            tmi = new ToolStripMenuItem("Tick all works '" + ListViewSmoothing.VirtualModeSelectedItems[0].SubItems[1].Text + "'");
            tmi.Click += new EventHandler(TickSmoothWorksContextMenuItem_Clicked);
            SmoothWorksMenu.Items.Add(tmi);
            tmi = new ToolStripMenuItem("Untick all works '" + ListViewSmoothing.VirtualModeSelectedItems[0].SubItems[1].Text + "'");
            tmi.Click += new EventHandler(TickSmoothWorksContextMenuItem_Clicked);
            SmoothWorksMenu.Items.Add(tmi);

        }

        /// <summary>
        /// Ticks or unticks rows sharing the selected row's grouping value, then recalculates the
        /// target.
        /// </summary>
        private void TickSmoothGroupingContextMenuItem_Clicked(object sender, EventArgs e)
        {
            if (SmoothWorksMenu.SourceControl == null)
                return;

            string grouping = ListViewSmoothing.VirtualModeSelectedItems[0].Text;
            ToolStripMenuItem tmi = (ToolStripMenuItem)sender;
            bool tick = (tmi.Text.StartsWith("Tick"));

            for (int counter = 0; counter < ListViewSmoothing.Items.Count; counter++)
            {
                if ((tick)
                    && (ListViewSmoothing.Items[counter].Text == grouping))
                {
                    ListViewSmoothing.Items[counter].Checked = true;
                }
                else
                    if ((!tick) &&
                        (ListViewSmoothing.Items[counter].Text == grouping))
                    {
                        ListViewSmoothing.Items[counter].Checked = false;
                    }
            }
            ListViewSmoothing.Refresh();
            CalculateSmoothingTarget();
        }

        /// <summary>
        /// Ticks or unticks rows sharing the selected row's sub-item 1 value, then recalculates the
        /// target.
        /// </summary>
        private void TickSmoothWorksContextMenuItem_Clicked(object sender, EventArgs e)
        {
            if (SmoothWorksMenu.SourceControl == null)
                return;

            string works = ListViewSmoothing.VirtualModeSelectedItems[0].SubItems[1].Text;
            ToolStripMenuItem tmi = (ToolStripMenuItem)sender;
            bool tick = (tmi.Text.StartsWith("Tick"));

            for (int counter = 0; counter < ListViewSmoothing.Items.Count; counter++)
            {
                if ((tick)
                    && (ListViewSmoothing.Items[counter].SubItems[1].Text == works))
                {
                    ListViewSmoothing.Items[counter].Checked = true;
                }
                else
                    if ((!tick)
                        && (ListViewSmoothing.Items[counter].SubItems[1].Text == works))
                    {
                        ListViewSmoothing.Items[counter].Checked = false;
                    }
            }
            ListViewSmoothing.Refresh();
            CalculateSmoothingTarget();
        }

        // form stuff

        private void CommandType_SelectedIndexChanged(object sender, System.EventArgs e)
        {

		// With no item selected the tabs are left as they are.
		if(CommandType.SelectedItem==null)
			return;

			// Shows only the tab for the chosen type. Change a Rate loads its list at once, since
			// that tab has no Load Works button; Move Works and Cost Smoothing wait for their
			// buttons.
			switch(CommandType.Text)
			{
				case "Move Works":TabControl1.ShowOrHide(TabPageMoveWorks,true);
					TabControl1.ShowOrHide(TabPageChangeRate,false);
					TabControl1.ShowOrHide(TabPageCostSmoothing,false);
					TabControl1.SelectedTab = TabPageMoveWorks;
					break;
				case "Change a Rate":TabControl1.ShowOrHide(TabPageMoveWorks,false);
					TabControl1.ShowOrHide(TabPageChangeRate,true);
					TabControl1.ShowOrHide(TabPageCostSmoothing,false);
					TabControl1.SelectedTab = TabPageChangeRate;
					LoadRatesListView();
					break;
				case "Cost Smoothing":TabControl1.ShowOrHide(TabPageMoveWorks,false);
					TabControl1.ShowOrHide(TabPageChangeRate,false);
					TabControl1.ShowOrHide(TabPageCostSmoothing,true);
  					TabControl1.SelectedTab = TabPageCostSmoothing;
						break;
				default:TabControl1.ShowOrHide(TabPageMoveWorks,false);
					TabControl1.ShowOrHide(TabPageChangeRate,false);
					TabControl1.ShowOrHide(TabPageCostSmoothing,false);
					break;
			}
		}

		/// <summary>
		/// Repeats the year checks from ValidateFormData before a Move Works load, so this button
		/// never runs the model with an empty or reversed range.
		/// </summary>
		private void LoadWorks_Click(object sender, System.EventArgs e)
		{
			if(string.IsNullOrEmpty(OriginalYearRangeStart.Text) || string.IsNullOrEmpty(OriginalYearRangeEnd.Text))
			{
				MessageBox.Show("You must select a start and end year for the time period.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
				TabControl1.SelectedIndex = 1;
				OriginalYearRangeStart.Focus();
				return;
			}
			if(Convert.ToInt32(OriginalYearRangeStart.Text) > Convert.ToInt32(OriginalYearRangeEnd.Text))
			{
				MessageBox.Show("End year for the time period cannot precede the start Year.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
				TabControl1.SelectedIndex = 1;
				OriginalYearRangeStart.Focus();
				return;
			}
			LoadMoveableWorksListView();
		}

		/// <summary>
		/// Checks that the smoothing end year is present and at least three years after the start
		/// before a smoothing load.
		/// </summary>
		private void LoadSmoothingWorks_Click(object sender,EventArgs e)
		{
			if(string.IsNullOrEmpty(SmoothingEndYear.Text))
			{
				MessageBox.Show("You must select an end year for smoothing.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
				TabControl1.SelectedTab = TabPageCostSmoothing;
				SmoothingEndYear.Focus();
				return;
			}
			if(Convert.ToInt32(SmoothingEndYear.Text) < Convert.ToInt32(SmoothingStartYear.Text)+3)
			{
				MessageBox.Show("End year for smoothing must be at least 3 years after the start year.","Invalid",MessageBoxButtons.OK,MessageBoxIcon.Asterisk);
				TabControl1.SelectedTab = TabPageCostSmoothing;
				SmoothingEndYear.Focus();
				return;
			}
			LoadSmoothingListView();
		}

		/// <summary>
		/// Nothing is written to CurrentCommand unless validation passes; the dialog then closes
		/// with DialogResult.OK.
		/// </summary>
		private void Ok_Click(object sender, System.EventArgs e)
		{
			if(ValidateFormData())
			{
				SaveFormData();
				this.DialogResult = DialogResult.OK;
				Close();
			}
		}
		/// <summary>
		/// Closes without SaveFormData, so CurrentCommand keeps its earlier values; changes the
		/// loads made to CurrentModel's years, groupings and filters remain.
		/// </summary>
		private void Cancel_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;
			Close();
		}



		/// <summary>
		/// Picking a start year copies it into the end year, giving a one-year range by default:
		/// choosing 2027 sets 2027 to 2027.
		/// </summary>
		private void OriginalYearRangeStart_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			OriginalYearRangeEnd.Text = OriginalYearRangeStart.Text;
		}

		/// <summary>
		/// Rebuilds the model's groupings in the order the populate methods rely on: the chosen
		/// property grouping, if any, at index 0, then RatesHeaderCode, then RatesDataCode last.
		/// CurrentCommand.Grouping gets a clone of the choice, or null for "None".
		/// </summary>
		private void GroupingLevels_SelectedIndexChanged(object sender,System.EventArgs e)
		{
			if(GroupingLevels.SelectedItem==null || IgnoreGroupingLevelEvents)
				return;

			CurrentModel.ReportGroupings.Clear();
			CurrentCommand.Grouping = null;
			if(GroupingLevels.SelectedIndex > 0)
			{
				ConventionalGrouping cg = (ConventionalGrouping)GroupingLevels.SelectedItem;
				CurrentCommand.Grouping = (ConventionalGrouping)cg.Clone();
				CurrentModel.ReportGroupings.Add(cg);
			}
			DataDictionary.SurveyModuleItem plannedMaintenance = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PlannedMaintenanceData);
			CurrentModel.ReportGroupings.Add(new ConventionalGrouping(plannedMaintenance,plannedMaintenance.GetFieldItem("RatesHeaderCode")));
			CurrentModel.ReportGroupings.Add(new ConventionalGrouping(plannedMaintenance,plannedMaintenance.GetFieldItem("RatesDataCode")));
		}

		/// <summary>
		/// Same rebuild for the smoothing tab's combo; it writes the same CurrentCommand.Grouping
		/// and model groupings as the Move Works combo.
		/// </summary>
		private void SmoothingGroupingLevels_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if(SmoothingGroupingLevels.SelectedItem==null || IgnoreGroupingLevelEvents)
				return;
			CurrentModel.ReportGroupings.Clear();
			CurrentCommand.Grouping = null;
			if(SmoothingGroupingLevels.SelectedIndex > 0)
			{
				ConventionalGrouping cg = (ConventionalGrouping)SmoothingGroupingLevels.SelectedItem;
				CurrentCommand.Grouping = (ConventionalGrouping)cg.Clone();
				CurrentModel.ReportGroupings.Add(cg);
			}
			DataDictionary.SurveyModuleItem plannedMaintenance = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PlannedMaintenanceData);
			CurrentModel.ReportGroupings.Add(new ConventionalGrouping(plannedMaintenance,plannedMaintenance.GetFieldItem("RatesHeaderCode")));
			CurrentModel.ReportGroupings.Add(new ConventionalGrouping(plannedMaintenance,plannedMaintenance.GetFieldItem("RatesDataCode")));
		}
    
    /// <summary> 
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      // Disposes the designer's component container, which owns the two context menus.
      if( disposing )
      {
        if (components != null) 
        {
          components.Dispose();
        }
      }
      base.Dispose( disposing );
    }

    #region Windows Form Designer generated code
    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CostModelling_CommandWizard));
            this.CommandType = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.Cancel = new System.Windows.Forms.Button();
            this.Ok = new System.Windows.Forms.Button();
            this.CommandName = new System.Windows.Forms.TextBox();
            this.label9 = new System.Windows.Forms.Label();
            MoveWorksMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            SmoothWorksMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.TabControl1 = new Lifespan.Custom_Controls.DynamicTabControl();
            this.TabPageMoveWorks = new System.Windows.Forms.TabPage();
            this.SelectAllMoveWorks = new System.Windows.Forms.CheckBox();
            this.GroupingLevels = new System.Windows.Forms.ComboBox();
            this.label15 = new System.Windows.Forms.Label();
            this.LoadWorks = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this.ListViewMoveableWorks = new DynamicListView();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.OriginalYearRangeEnd = new System.Windows.Forms.ComboBox();
            this.label6 = new System.Windows.Forms.Label();
            this.NewYear = new System.Windows.Forms.ComboBox();
            this.OriginalYearRangeStart = new System.Windows.Forms.ComboBox();
            this.label7 = new System.Windows.Forms.Label();
            this.TabPageChangeRate = new System.Windows.Forms.TabPage();
            this.label14 = new System.Windows.Forms.Label();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.SelectedRate = new System.Windows.Forms.TextBox();
            this.label13 = new System.Windows.Forms.Label();
            this.NewCost = new System.Windows.Forms.TextBox();
            this.NewLife = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.ListViewRates = new DynamicListView();
            this.columnHeader8 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader9 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.TabPageCostSmoothing = new System.Windows.Forms.TabPage();
            this.SmoothingSelectAll = new System.Windows.Forms.CheckBox();
            this.SmoothingGroupingLevels = new System.Windows.Forms.ComboBox();
            this.label10 = new System.Windows.Forms.Label();
            this.label11 = new System.Windows.Forms.Label();
            this.ExpectedSmoothingTarget = new System.Windows.Forms.TextBox();
            this.ListViewSmoothing = new DynamicListView();
            this.columnHeader6 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader7 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader10 = new System.Windows.Forms.ColumnHeader();
            this.SmoothingStartYear = new System.Windows.Forms.TextBox();
            this.LoadSmoothingWorks = new System.Windows.Forms.Button();
            this.label3 = new System.Windows.Forms.Label();
            this.SmoothingEndYear = new System.Windows.Forms.ComboBox();
            this.label8 = new System.Windows.Forms.Label();
            this.TabControl1.SuspendLayout();
            this.TabPageMoveWorks.SuspendLayout();
            this.TabPageChangeRate.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.TabPageCostSmoothing.SuspendLayout();
            this.SuspendLayout();
            // 
            // CommandType
            // 
            this.CommandType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.CommandType.ForeColor = System.Drawing.Color.Blue;
            this.CommandType.FormattingEnabled = true;
            this.CommandType.Items.AddRange(new object[] {
            "Move Works",
            "Change a Rate",
            "Cost Smoothing"});
            this.CommandType.Location = new System.Drawing.Point(100, 15);
            this.CommandType.Name = "CommandType";
            this.CommandType.Size = new System.Drawing.Size(164, 21);
            this.CommandType.TabIndex = 5;
            this.CommandType.SelectedIndexChanged += new System.EventHandler(this.CommandType_SelectedIndexChanged);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.ForeColor = System.Drawing.Color.Black;
            this.label2.Location = new System.Drawing.Point(13, 18);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(81, 13);
            this.label2.TabIndex = 6;
            this.label2.Text = "Command Type";
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Cancel.Location = new System.Drawing.Point(697, 510);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(75, 39);
            this.Cancel.TabIndex = 8;
            this.Cancel.Text = "Cancel";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
            // 
            // Ok
            // 
            this.Ok.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Ok.Location = new System.Drawing.Point(611, 510);
            this.Ok.Name = "Ok";
            this.Ok.Size = new System.Drawing.Size(80, 39);
            this.Ok.TabIndex = 7;
            this.Ok.Text = "Ok";
            this.Ok.UseVisualStyleBackColor = true;
            this.Ok.Click += new System.EventHandler(this.Ok_Click);
            // 
            // CommandName
            // 
            this.CommandName.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.CommandName.Location = new System.Drawing.Point(472, 15);
            this.CommandName.MaxLength = 50;
            this.CommandName.Name = "CommandName";
            this.CommandName.Size = new System.Drawing.Size(300, 20);
            this.CommandName.TabIndex = 11;
            // 
            // label9
            // 
            this.label9.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(381, 18);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(85, 13);
            this.label9.TabIndex = 14;
            this.label9.Text = "Command Name";
            // 
            // MoveWorksMenu
            // 
            this.MoveWorksMenu.Name = "MoveWorksMenu";
            this.MoveWorksMenu.Size = new System.Drawing.Size(61, 4);
            this.MoveWorksMenu.Opening += new System.ComponentModel.CancelEventHandler(this.MoveWorksMenu_Opening);
            // 
            // SmoothWorksMenu
            // 
            this.SmoothWorksMenu.Name = "MoveWorksMenu";
            this.SmoothWorksMenu.Size = new System.Drawing.Size(61, 4);
            this.SmoothWorksMenu.Opening += new System.ComponentModel.CancelEventHandler(this.SmoothWorksMenu_Opening);
            // 
            // TabControl1
            // 
            this.TabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.TabControl1.Controls.Add(this.TabPageMoveWorks);
            this.TabControl1.Controls.Add(this.TabPageChangeRate);
            this.TabControl1.Controls.Add(this.TabPageCostSmoothing);
            this.TabControl1.Location = new System.Drawing.Point(12, 46);
            this.TabControl1.Name = "TabControl1";
            this.TabControl1.SelectedIndex = 0;
            this.TabControl1.Size = new System.Drawing.Size(764, 452);
            this.TabControl1.TabIndex = 1;
            // 
            // TabPageMoveWorks
            // 
            this.TabPageMoveWorks.Controls.Add(this.SelectAllMoveWorks);
            this.TabPageMoveWorks.Controls.Add(this.GroupingLevels);
            this.TabPageMoveWorks.Controls.Add(this.label15);
            this.TabPageMoveWorks.Controls.Add(this.LoadWorks);
            this.TabPageMoveWorks.Controls.Add(this.label1);
            this.TabPageMoveWorks.Controls.Add(this.ListViewMoveableWorks);
            this.TabPageMoveWorks.Controls.Add(this.OriginalYearRangeEnd);
            this.TabPageMoveWorks.Controls.Add(this.label6);
            this.TabPageMoveWorks.Controls.Add(this.NewYear);
            this.TabPageMoveWorks.Controls.Add(this.OriginalYearRangeStart);
            this.TabPageMoveWorks.Controls.Add(this.label7);
            this.TabPageMoveWorks.Location = new System.Drawing.Point(4, 22);
            this.TabPageMoveWorks.Name = "TabPageMoveWorks";
            this.TabPageMoveWorks.Padding = new System.Windows.Forms.Padding(3);
            this.TabPageMoveWorks.Size = new System.Drawing.Size(756, 426);
            this.TabPageMoveWorks.TabIndex = 3;
            this.TabPageMoveWorks.Text = "Move Works";
            this.TabPageMoveWorks.UseVisualStyleBackColor = true;
            // 
            // SelectAllMoveWorks
            // 
            this.SelectAllMoveWorks.AutoSize = true;
            this.SelectAllMoveWorks.Location = new System.Drawing.Point(20, 72);
            this.SelectAllMoveWorks.Name = "SelectAllMoveWorks";
            this.SelectAllMoveWorks.Size = new System.Drawing.Size(70, 17);
            this.SelectAllMoveWorks.TabIndex = 8;
            this.SelectAllMoveWorks.Text = "Select All";
            this.SelectAllMoveWorks.UseVisualStyleBackColor = true;
            this.SelectAllMoveWorks.CheckedChanged += new System.EventHandler(this.SelectAllMoveWorks_CheckedChanged);
            // 
            // GroupingLevels
            // 
            this.GroupingLevels.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.GroupingLevels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.GroupingLevels.ForeColor = System.Drawing.Color.Blue;
            this.GroupingLevels.FormattingEnabled = true;
            this.GroupingLevels.Location = new System.Drawing.Point(540, 12);
            this.GroupingLevels.Name = "GroupingLevels";
            this.GroupingLevels.Size = new System.Drawing.Size(98, 21);
            this.GroupingLevels.TabIndex = 6;
            this.GroupingLevels.SelectedIndexChanged += new System.EventHandler(this.GroupingLevels_SelectedIndexChanged);
            // 
            // label15
            // 
            this.label15.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.label15.AutoSize = true;
            this.label15.ForeColor = System.Drawing.Color.Blue;
            this.label15.Location = new System.Drawing.Point(455, 15);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(79, 13);
            this.label15.TabIndex = 7;
            this.label15.Text = "Grouping Level";
            // 
            // LoadWorks
            // 
            this.LoadWorks.Location = new System.Drawing.Point(660, 9);
            this.LoadWorks.Name = "LoadWorks";
            this.LoadWorks.Size = new System.Drawing.Size(76, 26);
            this.LoadWorks.TabIndex = 5;
            this.LoadWorks.Text = "Load Works";
            this.LoadWorks.UseVisualStyleBackColor = true;
            this.LoadWorks.Click += new System.EventHandler(this.LoadWorks_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(258, 15);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(16, 13);
            this.label1.TabIndex = 4;
            this.label1.Text = "to";
            // 
            // ListViewMoveableWorks
            // 
            this.ListViewMoveableWorks.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.ListViewMoveableWorks.CheckBoxes = true;
            this.ListViewMoveableWorks.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader3,
            this.columnHeader4,
            this.columnHeader2});
            this.ListViewMoveableWorks.ContextMenuStrip = this.MoveWorksMenu;
            this.ListViewMoveableWorks.FullRowSelect = true;
            this.ListViewMoveableWorks.GridLines = true;
            this.ListViewMoveableWorks.Location = new System.Drawing.Point(20, 95);
            this.ListViewMoveableWorks.MultiSelect = false;
            this.ListViewMoveableWorks.Name = "ListViewMoveableWorks";
            this.ListViewMoveableWorks.OwnerDraw = true;
            this.ListViewMoveableWorks.ShowColumnCheckBox = false;
            this.ListViewMoveableWorks.Size = new System.Drawing.Size(716, 312);
            this.ListViewMoveableWorks.TabIndex = 1;
            this.ListViewMoveableWorks.UseCompatibleStateImageBehavior = false;
            this.ListViewMoveableWorks.View = System.Windows.Forms.View.Details;
            this.ListViewMoveableWorks.VirtualMode = true;
            this.ListViewMoveableWorks.ItemChecked += new System.Windows.Forms.ItemCheckedEventHandler(this.ListViewMoveableWorks_ItemChecked);
            this.ListViewMoveableWorks.RetrieveVirtualItem += new System.Windows.Forms.RetrieveVirtualItemEventHandler(this.ListViewMoveableWorks_RetrieveVirtualItem);
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "Works";
            this.columnHeader3.Width = 382;
            // 
            // columnHeader4
            // 
            this.columnHeader4.Text = "Investment";
            this.columnHeader4.Width = 71;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Compliance";
            this.columnHeader2.Width = 73;
            // 
            // OriginalYearRangeEnd
            // 
            this.OriginalYearRangeEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.OriginalYearRangeEnd.FormattingEnabled = true;
            this.OriginalYearRangeEnd.Location = new System.Drawing.Point(280, 12);
            this.OriginalYearRangeEnd.Name = "OriginalYearRangeEnd";
            this.OriginalYearRangeEnd.Size = new System.Drawing.Size(98, 21);
            this.OriginalYearRangeEnd.TabIndex = 3;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(17, 15);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(128, 13);
            this.label6.TabIndex = 0;
            this.label6.Text = "Analyse Moveable Works";
            // 
            // NewYear
            // 
            this.NewYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.NewYear.FormattingEnabled = true;
            this.NewYear.Location = new System.Drawing.Point(153, 39);
            this.NewYear.Name = "NewYear";
            this.NewYear.Size = new System.Drawing.Size(98, 21);
            this.NewYear.TabIndex = 1;
            // 
            // OriginalYearRangeStart
            // 
            this.OriginalYearRangeStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.OriginalYearRangeStart.FormattingEnabled = true;
            this.OriginalYearRangeStart.Location = new System.Drawing.Point(153, 12);
            this.OriginalYearRangeStart.Name = "OriginalYearRangeStart";
            this.OriginalYearRangeStart.Size = new System.Drawing.Size(98, 21);
            this.OriginalYearRangeStart.TabIndex = 0;
            this.OriginalYearRangeStart.SelectedIndexChanged += new System.EventHandler(this.OriginalYearRangeStart_SelectedIndexChanged);
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(17, 42);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(125, 13);
            this.label7.TabIndex = 2;
            this.label7.Text = "Year to Move Works into";
            // 
            // TabPageChangeRate
            // 
            this.TabPageChangeRate.Controls.Add(this.label14);
            this.TabPageChangeRate.Controls.Add(this.groupBox4);
            this.TabPageChangeRate.Controls.Add(this.ListViewRates);
            this.TabPageChangeRate.Location = new System.Drawing.Point(4, 22);
            this.TabPageChangeRate.Name = "TabPageChangeRate";
            this.TabPageChangeRate.Padding = new System.Windows.Forms.Padding(3);
            this.TabPageChangeRate.Size = new System.Drawing.Size(756, 426);
            this.TabPageChangeRate.TabIndex = 4;
            this.TabPageChangeRate.Text = "Change Rate";
            this.TabPageChangeRate.UseVisualStyleBackColor = true;
            // 
            // label14
            // 
            this.label14.AutoSize = true;
            this.label14.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label14.ForeColor = System.Drawing.Color.Blue;
            this.label14.Location = new System.Drawing.Point(19, 15);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(376, 13);
            this.label14.TabIndex = 20;
            this.label14.Text = "WARNING - Rates Changes apply to the whole stock, not just the current filter";
            // 
            // groupBox4
            // 
            this.groupBox4.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox4.Controls.Add(this.SelectedRate);
            this.groupBox4.Controls.Add(this.label13);
            this.groupBox4.Controls.Add(this.NewCost);
            this.groupBox4.Controls.Add(this.NewLife);
            this.groupBox4.Controls.Add(this.label4);
            this.groupBox4.Controls.Add(this.label5);
            this.groupBox4.Location = new System.Drawing.Point(22, 295);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(714, 119);
            this.groupBox4.TabIndex = 19;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Changes to Rate Cost and/or Life";
            // 
            // SelectedRate
            // 
            this.SelectedRate.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.SelectedRate.Enabled = false;
            this.SelectedRate.Location = new System.Drawing.Point(77, 27);
            this.SelectedRate.MaxLength = 50;
            this.SelectedRate.Name = "SelectedRate";
            this.SelectedRate.Size = new System.Drawing.Size(615, 20);
            this.SelectedRate.TabIndex = 19;
            // 
            // label13
            // 
            this.label13.AutoSize = true;
            this.label13.Location = new System.Drawing.Point(19, 30);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(30, 13);
            this.label13.TabIndex = 20;
            this.label13.Text = "Rate";
            // 
            // NewCost
            // 
            this.NewCost.Location = new System.Drawing.Point(77, 56);
            this.NewCost.MaxLength = 50;
            this.NewCost.Name = "NewCost";
            this.NewCost.Size = new System.Drawing.Size(58, 20);
            this.NewCost.TabIndex = 15;
            // 
            // NewLife
            // 
            this.NewLife.Location = new System.Drawing.Point(77, 84);
            this.NewLife.MaxLength = 150;
            this.NewLife.Name = "NewLife";
            this.NewLife.Size = new System.Drawing.Size(58, 20);
            this.NewLife.TabIndex = 16;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(19, 59);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(53, 13);
            this.label4.TabIndex = 18;
            this.label4.Text = "New Cost";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(19, 87);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(49, 13);
            this.label5.TabIndex = 17;
            this.label5.Text = "New Life";
            // 
            // ListViewRates
            // 
            this.ListViewRates.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.ListViewRates.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader8,
            this.columnHeader5,
            this.columnHeader9,
            this.columnHeader1});
            this.ListViewRates.FullRowSelect = true;
            this.ListViewRates.GridLines = true;
            this.ListViewRates.HideSelection = false;
            this.ListViewRates.Location = new System.Drawing.Point(22, 34);
            this.ListViewRates.MultiSelect = false;
            this.ListViewRates.Name = "ListViewRates";
            this.ListViewRates.OwnerDraw = true;
            this.ListViewRates.ShowColumnCheckBox = false;
            this.ListViewRates.Size = new System.Drawing.Size(714, 256);
            this.ListViewRates.TabIndex = 6;
            this.ListViewRates.UseCompatibleStateImageBehavior = false;
            this.ListViewRates.View = System.Windows.Forms.View.Details;
            this.ListViewRates.VirtualMode = true;
            this.ListViewRates.SelectedIndexChanged += new System.EventHandler(this.ListViewRates_SelectedIndexChanged);
            this.ListViewRates.RetrieveVirtualItem += new System.Windows.Forms.RetrieveVirtualItemEventHandler(this.ListViewRates_RetrieveVirtualItem);
            // 
            // columnHeader8
            // 
            this.columnHeader8.Text = "Rate";
            this.columnHeader8.Width = 265;
            // 
            // columnHeader5
            // 
            this.columnHeader5.Text = "Total Cost";
            this.columnHeader5.Width = 69;
            // 
            // columnHeader9
            // 
            this.columnHeader9.Text = "Unit Cost";
            this.columnHeader9.Width = 59;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Life";
            this.columnHeader1.Width = 38;
            // 
            // TabPageCostSmoothing
            // 
            this.TabPageCostSmoothing.Controls.Add(this.SmoothingSelectAll);
            this.TabPageCostSmoothing.Controls.Add(this.SmoothingGroupingLevels);
            this.TabPageCostSmoothing.Controls.Add(this.label10);
            this.TabPageCostSmoothing.Controls.Add(this.label11);
            this.TabPageCostSmoothing.Controls.Add(this.ExpectedSmoothingTarget);
            this.TabPageCostSmoothing.Controls.Add(this.ListViewSmoothing);
            this.TabPageCostSmoothing.Controls.Add(this.SmoothingStartYear);
            this.TabPageCostSmoothing.Controls.Add(this.LoadSmoothingWorks);
            this.TabPageCostSmoothing.Controls.Add(this.label3);
            this.TabPageCostSmoothing.Controls.Add(this.SmoothingEndYear);
            this.TabPageCostSmoothing.Controls.Add(this.label8);
            this.TabPageCostSmoothing.Location = new System.Drawing.Point(4, 22);
            this.TabPageCostSmoothing.Name = "TabPageCostSmoothing";
            this.TabPageCostSmoothing.Padding = new System.Windows.Forms.Padding(3);
            this.TabPageCostSmoothing.Size = new System.Drawing.Size(756, 426);
            this.TabPageCostSmoothing.TabIndex = 5;
            this.TabPageCostSmoothing.Text = "Cost Smoothing";
            this.TabPageCostSmoothing.UseVisualStyleBackColor = true;
            // 
            // SmoothingSelectAll
            // 
            this.SmoothingSelectAll.AutoSize = true;
            this.SmoothingSelectAll.Checked = true;
            this.SmoothingSelectAll.CheckState = System.Windows.Forms.CheckState.Checked;
            this.SmoothingSelectAll.Location = new System.Drawing.Point(20, 57);
            this.SmoothingSelectAll.Name = "SmoothingSelectAll";
            this.SmoothingSelectAll.Size = new System.Drawing.Size(70, 17);
            this.SmoothingSelectAll.TabIndex = 20;
            this.SmoothingSelectAll.Text = "Select All";
            this.SmoothingSelectAll.UseVisualStyleBackColor = true;
            this.SmoothingSelectAll.CheckedChanged += new System.EventHandler(this.SmoothingSelectAll_CheckedChanged);
            // 
            // SmoothingGroupingLevels
            // 
            this.SmoothingGroupingLevels.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.SmoothingGroupingLevels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.SmoothingGroupingLevels.ForeColor = System.Drawing.Color.Blue;
            this.SmoothingGroupingLevels.FormattingEnabled = true;
            this.SmoothingGroupingLevels.Location = new System.Drawing.Point(541, 20);
            this.SmoothingGroupingLevels.Name = "SmoothingGroupingLevels";
            this.SmoothingGroupingLevels.Size = new System.Drawing.Size(98, 21);
            this.SmoothingGroupingLevels.TabIndex = 18;
            this.SmoothingGroupingLevels.SelectedIndexChanged += new System.EventHandler(this.SmoothingGroupingLevels_SelectedIndexChanged);
            // 
            // label10
            // 
            this.label10.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.label10.AutoSize = true;
            this.label10.ForeColor = System.Drawing.Color.Blue;
            this.label10.Location = new System.Drawing.Point(456, 23);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(79, 13);
            this.label10.TabIndex = 19;
            this.label10.Text = "Grouping Level";
            // 
            // label11
            // 
            this.label11.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.label11.AutoSize = true;
            this.label11.ForeColor = System.Drawing.Color.Blue;
            this.label11.Location = new System.Drawing.Point(389, 387);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(200, 13);
            this.label11.TabIndex = 15;
            this.label11.Text = "Approximate Expected Smoothing Target";
            // 
            // ExpectedSmoothingTarget
            // 
            this.ExpectedSmoothingTarget.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.ExpectedSmoothingTarget.BackColor = System.Drawing.Color.LightSteelBlue;
            this.ExpectedSmoothingTarget.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.ExpectedSmoothingTarget.Enabled = false;
            this.ExpectedSmoothingTarget.ForeColor = System.Drawing.Color.Blue;
            this.ExpectedSmoothingTarget.Location = new System.Drawing.Point(595, 385);
            this.ExpectedSmoothingTarget.Name = "ExpectedSmoothingTarget";
            this.ExpectedSmoothingTarget.Size = new System.Drawing.Size(139, 20);
            this.ExpectedSmoothingTarget.TabIndex = 14;
            this.ExpectedSmoothingTarget.Text = "0";
            // 
            // ListViewSmoothing
            // 
            this.ListViewSmoothing.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.ListViewSmoothing.CheckBoxes = true;
            this.ListViewSmoothing.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader6,
            this.columnHeader7,
            this.columnHeader10});
            this.ListViewSmoothing.ContextMenuStrip = this.SmoothWorksMenu;
            this.ListViewSmoothing.FullRowSelect = true;
            this.ListViewSmoothing.GridLines = true;
            this.ListViewSmoothing.Location = new System.Drawing.Point(20, 80);
            this.ListViewSmoothing.MultiSelect = false;
            this.ListViewSmoothing.Name = "ListViewSmoothing";
            this.ListViewSmoothing.OwnerDraw = true;
            this.ListViewSmoothing.ShowColumnCheckBox = false;
            this.ListViewSmoothing.Size = new System.Drawing.Size(714, 296);
            this.ListViewSmoothing.TabIndex = 12;
            this.ListViewSmoothing.UseCompatibleStateImageBehavior = false;
            this.ListViewSmoothing.View = System.Windows.Forms.View.Details;
            this.ListViewSmoothing.VirtualMode = true;
            this.ListViewSmoothing.ItemChecked += new System.Windows.Forms.ItemCheckedEventHandler(this.ListViewSmoothing_ItemChecked);
            this.ListViewSmoothing.RetrieveVirtualItem += new System.Windows.Forms.RetrieveVirtualItemEventHandler(this.ListViewSmoothing_RetrieveVirtualItem);
            // 
            // columnHeader6
            // 
            this.columnHeader6.Text = "Works";
            this.columnHeader6.Width = 351;
            // 
            // columnHeader7
            // 
            this.columnHeader7.Text = "Investment";
            this.columnHeader7.Width = 71;
            // 
            // columnHeader10
            // 
            this.columnHeader10.Text = "Compliance";
            this.columnHeader10.Width = 73;
            // 
            // SmoothingStartYear
            // 
            this.SmoothingStartYear.Enabled = false;
            this.SmoothingStartYear.Location = new System.Drawing.Point(118, 20);
            this.SmoothingStartYear.Name = "SmoothingStartYear";
            this.SmoothingStartYear.Size = new System.Drawing.Size(100, 20);
            this.SmoothingStartYear.TabIndex = 11;
            // 
            // LoadSmoothingWorks
            // 
            this.LoadSmoothingWorks.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.LoadSmoothingWorks.Location = new System.Drawing.Point(656, 16);
            this.LoadSmoothingWorks.Name = "LoadSmoothingWorks";
            this.LoadSmoothingWorks.Size = new System.Drawing.Size(78, 26);
            this.LoadSmoothingWorks.TabIndex = 10;
            this.LoadSmoothingWorks.Text = "Load Works";
            this.LoadSmoothingWorks.UseVisualStyleBackColor = true;
            this.LoadSmoothingWorks.Click += new System.EventHandler(this.LoadSmoothingWorks_Click);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(227, 23);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(16, 13);
            this.label3.TabIndex = 9;
            this.label3.Text = "to";
            // 
            // SmoothingEndYear
            // 
            this.SmoothingEndYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.SmoothingEndYear.FormattingEnabled = true;
            this.SmoothingEndYear.Location = new System.Drawing.Point(249, 20);
            this.SmoothingEndYear.Name = "SmoothingEndYear";
            this.SmoothingEndYear.Size = new System.Drawing.Size(98, 21);
            this.SmoothingEndYear.TabIndex = 8;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(17, 23);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(91, 13);
            this.label8.TabIndex = 6;
            this.label8.Text = "Cost Smooth over";
            // 
            // CostModelling_CommandWizard
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(788, 561);
            this.Controls.Add(this.CommandName);
            this.Controls.Add(this.label9);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.Ok);
            this.Controls.Add(this.CommandType);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.TabControl1);
            this.HelpButton = true;
            this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(400, 400);
            this.Name = "CostModelling_CommandWizard";
            this.Text = "Cost Model Command Wizard";
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.CostModelling_CommandWizard_HelpButtonClicked);
            this.Shown += new System.EventHandler(this.CostModelling_CommandWizard_Shown);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.CostModelling_CommandWizard_HelpRequested);
            this.TabControl1.ResumeLayout(false);
            this.TabPageMoveWorks.ResumeLayout(false);
            this.TabPageMoveWorks.PerformLayout();
            this.TabPageChangeRate.ResumeLayout(false);
            this.TabPageChangeRate.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.TabPageCostSmoothing.ResumeLayout(false);
            this.TabPageCostSmoothing.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

		}
		#endregion
	}
}
