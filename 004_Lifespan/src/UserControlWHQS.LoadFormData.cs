/*
 * Shows one property's assessment record inside a PropertyAssets form. When the control loads, it
 * subscribes to the form's update and clear events and starts hidden. When it receives a positive
 * property code, it queries the data access object and copies the record's values into its text
 * boxes and check boxes, asking WhqsBusObj for each item's failure classification. Calls that
 * arrive off the UI thread are marshalled onto it with Invoke, so field updates always happen on
 * the thread that owns the controls. The context menu setup differs depending on whether a record
 * was found: edit actions when it exists, a new-assessment action when it does not.
 */
using System;
using Lifespan;
using System.Windows.Forms;

namespace Lifespan
{
	public partial class UserControlWHQS : UserControl
	{
		/// <summary>
		/// Subscribed in the Load handler to the parent form's LoadPropertyAddressList, so raising
		/// this event makes the parent reload its address list.
		/// </summary>
		public event ReloadAddressListDelegate ReloadAddressList;
		
		/// <summary>
		/// Handler for the parent form's UpdateModules event. Off the UI thread, Invoke runs this
		/// same method again on the UI thread, where InvokeRequired is false, so LoadFormData only
		/// ever runs on the thread that created the controls.
		/// </summary>
		public void updateControl(int PropertyCode)
		{
			if (this.InvokeRequired)
			{
				updateCall uCall = new updateCall(updateControl);
				// Invoke blocks the calling thread until the UI thread has finished LoadFormData.
				// The code is passed as the delegate's single argument.
				this.Invoke(uCall,PropertyCode);
				
			}
			else
			{
				LoadFormData(PropertyCode);
			}
		}

		/// <summary>
		/// Handler for the parent form's ClearModules event, with the same thread marshalling as
		/// updateControl, ending in Clear on the UI thread.
		/// </summary>
		public void clearControl()
		{
			if (this.InvokeRequired) 
			{
				clearCall cCall = new clearCall(clearControl);
				this.Invoke(cCall);
			}
			else
			{
				this.Clear();
			}
		}
		
		/// <summary>
		/// Builds the designer-created child controls; event wiring to the parent form waits until
		/// Load, when ParentForm is available.
		/// </summary>
		public UserControlWHQS()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Runs when the control is first loaded, and requires the hosting form to be a
		/// PropertyAssets. With any other form type the cast throws, and the control is never
		/// connected to the update and clear events.
		/// </summary>
		void UserControlWHQS_Load(object sender, EventArgs e)
		{
			PropertyAssets parentForm = (PropertyAssets)this.ParentForm;
			// From here on, every UpdateModules and ClearModules raised by the form reaches this
			// control through updateControl and clearControl, which handle the thread switch.
			parentForm.UpdateModules += new PropertyAssets.UpdateHandler(updateControl);
			parentForm.ClearModules += new PropertyAssets.ClearHandler(clearControl);
			ReloadAddressList += new ReloadAddressListDelegate(parentForm.LoadPropertyAddressList);
			
			// The control stays hidden until LoadFormData receives a positive property code.
			this.Visible = false;
		}

		/// <summary>
		/// Fills the control for one property, and shows it if the code is positive. The code is
		/// stored first for every call. A code of zero or less stops there, leaving the fields,
		/// menu and visibility as they were.
		/// </summary>
		public void LoadFormData(int PropertyCode)
		{
			this.PropertyCode = PropertyCode;
			
			if (PropertyCode > 0) {
				// Both objects are created fresh for every load; neither keeps state between
				// properties in this method.
				Data_Access_Objects.WHQSDao whqsDao = new Lifespan.Data_Access_Objects.WHQSDao();
                Business_Objects.WhqsBusObj whqsBusObj = new Business_Objects.WhqsBusObj();

				// The result is kept on the instance as well as shown, and a null result selects
				// the no-record branch below.
				WHQS = whqsDao.SelectWhqs(PropertyCode);
				if(WHQS != null) 
				{
					// The top-level fields are copied straight from the record, and Cost is shown
					// through ToString in the current culture.
					Comments.Text = WHQS.Comments;
					Compliant.Checked = WHQS.Compliant;
					CompliantOverride.Checked = WHQS.CompliantOverride;
					CompliantOverrideReason.Text = WHQS.CompliantOverrideReason;
					Cost.Text = WHQS.Cost.ToString();
					// Each classification is computed by WhqsBusObj from the whole record and an
					// item key string. Each key matches the label's name prefix, for example
					// "R2_7a" feeds R2_7aClass, so a new item needs a matching key here and a
					// label.
					R1_1Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_1");
					R1_2Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_2");
					R1_3Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_3");
					R1_4Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_4");
					R1_5Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_5");
					R1_6Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_6");
					R1_7Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_7");
					R1_8Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_8");
					R1_9Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_9");
					R1_10Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R1_10");
					R2_1Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_1");
					R2_2Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_2");
					R2_3Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_3");
					R2_4Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_4");
					R2_5Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_5");
					R2_6Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_6");
					R2_7Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_7");
					R2_7aClass.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_7a");
					R2_8Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_8");
					R2_9Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_9");
					R2_10Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_10");
					R2_11Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_11");
					R2_12Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_12");
					R2_13Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_13");
					R2_14Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_14");
					R2_15Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_15");
					R2_16Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_16");
					R2_17Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R2_17");
					R3_1Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_1");
					R3_2Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_2");
					R3_3Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_3");
					R3_4Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_4");
					R3_5Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_5");
					R3_6Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_6");
					R3_7Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_7");
					R3_8Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_8");
					R3_9Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_9");
					R3_10Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_10");
                    R3_10aClass.Text = whqsBusObj.GetFailureClassification(WHQS, "R3_10a");
					R4_1Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_1");
					R4_2Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_2");
					R4_3Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_3");
					R4_4Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_4");
					R4_5Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_5");
					R4_6Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_6");
					R4_7Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_7");
					R4_8Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_8");
					R4_9Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_9");
					R4_10Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_10");
					R4_11Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R4_11");
					R5_1Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R5_1");
					R6_1Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R6_1");
					R6_2Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R6_2");
					R6_3Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R6_3");
					R6_4Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R6_4");
					R6_5Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R6_5");
					R6_6Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R6_6");
					R6_7Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R6_7");
					R6_8Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R6_8");
					R7_1Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_1");
					R7_2Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_2");
					R7_3Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_3");
					R7_4Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_4");
					R7_5Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_5");
					R7_6Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_6");
					R7_7Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_7");
					R7_8Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_8");
					R7_9Class.Text = whqsBusObj.GetFailureClassification(WHQS, "R7_9");
					// Each item has a cost text box and an override check box, followed by a
					// compliance box and a total cost for its group. Assigning CheckState lets
					// ToCheckState produce any of the three check states, not only checked or
					// unchecked.
					R1_10Cost.Text = WHQS.R1_10Cost.ToString();
					R1_10Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_10Override);
					R1_1Cost.Text = WHQS.R1_1Cost.ToString();
					R1_1Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_1Override);
					R1_2Cost.Text = WHQS.R1_2Cost.ToString();
					R1_2Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_2Override);
					R1_3Cost.Text = WHQS.R1_3Cost.ToString();
					R1_3Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_3Override);
					R1_4Cost.Text = WHQS.R1_4Cost.ToString();
					R1_4Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_4Override);
					R1_5Cost.Text = WHQS.R1_5Cost.ToString();
					R1_5Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_5Override);
					R1_6Cost.Text = WHQS.R1_6Cost.ToString();
					R1_6Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_6Override);
					R1_7Cost.Text = WHQS.R1_7Cost.ToString();
					R1_7Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_7Override);
					R1_8Cost.Text = WHQS.R1_8Cost.ToString();
					R1_8Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_8Override);
					R1_9Cost.Text = WHQS.R1_9Cost.ToString();
					R1_9Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1_9Override);
					// The group-level compliance flag and cost come from the record as stored;
					// nothing here adds up the item costs.
					R1Compliant.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R1Compliant);
					R1Cost.Text = WHQS.R1Cost.ToString();
					R2_10Cost.Text = WHQS.R2_10Cost.ToString();
					R2_10Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_10Override);
					R2_11Cost.Text = WHQS.R2_11Cost.ToString();
					R2_11Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_11Override);
					R2_12Cost.Text = WHQS.R2_12Cost.ToString();
					R2_12Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_12Override);
					R2_13Cost.Text = WHQS.R2_13Cost.ToString();
					R2_13Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_13Override);
					R2_14Cost.Text = WHQS.R2_14Cost.ToString();
					R2_14Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_14Override);
					R2_15Cost.Text = WHQS.R2_15Cost.ToString();
					R2_15Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_15Override);
					R2_16Cost.Text = WHQS.R2_16Cost.ToString();
					R2_16Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_16Override);
					R2_17Cost.Text = WHQS.R2_17Cost.ToString();
					R2_17Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_17Override);
					R2_1Cost.Text = WHQS.R2_1Cost.ToString();
					R2_1Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_1Override);
					R2_2Cost.Text = WHQS.R2_2Cost.ToString();
					R2_2Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_2Override);
					R2_3Cost.Text = WHQS.R2_3Cost.ToString();
					R2_3Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_3Override);
					R2_4Cost.Text = WHQS.R2_4Cost.ToString();
					R2_4Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_4Override);
					R2_5Cost.Text = WHQS.R2_5Cost.ToString();
					R2_5Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_5Override);
					R2_6Cost.Text = WHQS.R2_6Cost.ToString();
					R2_6Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_6Override);
					R2_7Cost.Text = WHQS.R2_7Cost.ToString();
					R2_7Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_7Override);
					R2_7aCost.Text = WHQS.R2_7aCost.ToString();
					R2_7aOverride.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_7aOverride);
					R2_8Cost.Text = WHQS.R2_8Cost.ToString();
					R2_8Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_8Override);
					R2_9Cost.Text = WHQS.R2_9Cost.ToString();
					R2_9Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2_9Override);
					R2Compliant.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R2Compliant);
					R2Cost.Text = WHQS.R2Cost.ToString();
					R3_10Cost.Text = WHQS.R3_10Cost.ToString();
					R3_10Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_10Override);
                    R3_10aCost.Text = WHQS.R3_10aCost.ToString();
                    R3_10aOverride.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_10aOverride);
					R3_1Cost.Text = WHQS.R3_1Cost.ToString();
					R3_1Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_1Override);
					R3_2Cost.Text = WHQS.R3_2Cost.ToString();
					R3_2Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_2Override);
					R3_3Cost.Text = WHQS.R3_3Cost.ToString();
					R3_3Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_3Override);
					R3_4Cost.Text = WHQS.R3_4Cost.ToString();
					R3_4Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_4Override);
					R3_5Cost.Text = WHQS.R3_5Cost.ToString();
					R3_5Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_5Override);
					R3_6Cost.Text = WHQS.R3_6Cost.ToString();
					R3_6Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_6Override);
					R3_7Cost.Text = WHQS.R3_7Cost.ToString();
					R3_7Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_7Override);
					R3_8Cost.Text = WHQS.R3_8Cost.ToString();
					R3_8Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_8Override);
					R3_9Cost.Text = WHQS.R3_9Cost.ToString();
					R3_9Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3_9Override);
					R3_SAP.Checked = new Business_Objects.WhqsBusObj().IsSapRatingCompliant(Common.ConvertAdapter.ToDouble(WHQS.R3_SAP));
					// The rating is shown by round-tripping through text. For example, a stored 0
					// gives "0", which converts back to 0 and is replaced by an empty string, so
					// zero or negative ratings show as a blank box.
					RdSAP2005Rating.Text = Common.ConvertAdapter.ToDouble(WHQS.R3_SAP).ToString();
					if(Common.ConvertAdapter.ToDouble(RdSAP2005Rating.Text) <= 0)
						RdSAP2005Rating.Text = string.Empty;
					R3Compliant.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R3Compliant);
					R3Cost.Text = WHQS.R3Cost.ToString();
					R4_10Cost.Text = WHQS.R4_10Cost.ToString();
					R4_10Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_10Override);
					R4_11Cost.Text = WHQS.R4_11Cost.ToString();
					R4_11Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_11Override);
					R4_1Cost.Text = WHQS.R4_1Cost.ToString();
					R4_1Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_1Override);
					R4_2Cost.Text = WHQS.R4_2Cost.ToString();
					R4_2Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_2Override);
					R4_3Cost.Text = WHQS.R4_3Cost.ToString();
					R4_3Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_3Override);
					R4_4Cost.Text = WHQS.R4_4Cost.ToString();
					R4_4Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_4Override);
					R4_5Cost.Text = WHQS.R4_5Cost.ToString();
					R4_5Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_5Override);
					R4_6Cost.Text = WHQS.R4_6Cost.ToString();
					R4_6Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_6Override);
					R4_7Cost.Text = WHQS.R4_7Cost.ToString();
					R4_7Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_7Override);
					R4_8Cost.Text = WHQS.R4_8Cost.ToString();
					R4_8Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_8Override);
					R4_9Cost.Text = WHQS.R4_9Cost.ToString();
					R4_9Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4_9Override);
					R4Compliant.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R4Compliant);
					R4Cost.Text = WHQS.R4Cost.ToString();
					R5_1Cost.Text = WHQS.R5_1Cost.ToString();
					R5_1Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R5_1Override);
					R5Compliant.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R5Compliant);
					R5Cost.Text = WHQS.R5Cost.ToString();
					R6_1Cost.Text = WHQS.R6_1Cost.ToString();
					R6_1Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6_1Override);
					R6_2Cost.Text = WHQS.R6_2Cost.ToString();
					R6_2Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6_2Override);
					R6_3Cost.Text = WHQS.R6_3Cost.ToString();
					R6_3Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6_3Override);
					R6_4Cost.Text = WHQS.R6_4Cost.ToString();
					R6_4Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6_4Override);
					R6_5Cost.Text = WHQS.R6_5Cost.ToString();
					R6_5Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6_5Override);
					R6_6Cost.Text = WHQS.R6_6Cost.ToString();
					R6_6Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6_6Override);
					R6_7Cost.Text = WHQS.R6_7Cost.ToString();
					R6_7Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6_7Override);
					R6_8Cost.Text = WHQS.R6_8Cost.ToString();
					R6_8Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6_8Override);
					R6Compliant.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R6Compliant);
					R6Cost.Text = WHQS.R6Cost.ToString();
					R7_1Cost.Text = WHQS.R7_1Cost.ToString();
					R7_1Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_1Override);
					R7_2Cost.Text = WHQS.R7_2Cost.ToString();
					R7_2Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_2Override);
					R7_3Cost.Text = WHQS.R7_3Cost.ToString();
					R7_3Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_3Override);
					R7_4Cost.Text = WHQS.R7_4Cost.ToString();
					R7_4Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_4Override);
					R7_5Cost.Text = WHQS.R7_5Cost.ToString();
					R7_5Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_5Override);
					R7_6Cost.Text = WHQS.R7_6Cost.ToString();
					R7_6Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_6Override);
					R7_7Cost.Text = WHQS.R7_7Cost.ToString();
					R7_7Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_7Override);
					R7_8Cost.Text = WHQS.R7_8Cost.ToString();
					R7_8Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_8Override);
					R7_9Cost.Text = WHQS.R7_9Cost.ToString();
					R7_9Override.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7_9Override);
					R7Compliant.CheckState = Core.CheckBoxSetting.ToCheckState(WHQS.R7Compliant);
					R7Cost.Text = WHQS.R7Cost.ToString();
	
					// The survey date is written as day/month/year only when present. With no date
					// the text box is not assigned here.
					if(WHQS.SurveyDate.HasValue)
					{
						SurveyDate.Text = WHQS.SurveyDate.Value.ToString("dd/MM/yyyy");
					}
					
					// Record found: the panel is shown and edit, copy, delete and filter are
					// enabled. The menu is then detached from the control, so right-clicking it
					// opens nothing.
					ContextMenuStrip_State_Change(true);
		            this.ContextMenuStrip = null;
		        }
				else 
				{
					// No record: the panel is hidden and only New is enabled. The menu is attached
					// so a right-click offers to create an assessment.
					ContextMenuStrip_State_Change(false);
					this.ContextMenuStrip = contextMenuStripWHQS;					
				}
			
				// Reached for every positive code, whether or not a record was found, so the
				// control becomes visible in both branches.
				this.Visible = true;
			}
			
		}

		
		/// <summary>
		/// Switches the panel and menu items between edit mode and new mode. New is always enabled
		/// exactly when edit, copy, delete and filter are disabled, so only one set of actions is
		/// available at a time.
		/// </summary>
		private void ContextMenuStrip_State_Change(bool isEditMode)
		{
			panelWHQS.Visible = isEditMode;
			ToolStripMenuItemNewWHQSAssessment.Enabled = !isEditMode;
			ToolStripMenuItemEditWHQSAssessment.Enabled = isEditMode;
			ToolStripMenuItemCopyWHQSAssessment.Enabled = isEditMode;
			ToolStripMenuItemDeleteWHQSAssessment.Enabled = isEditMode;
			ToolStripMenuItemFilterBySelection.Enabled = isEditMode;
		}
	}
}
