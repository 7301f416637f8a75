/*
 * Shows one property's asbestos records in an upper list and the events of the selected record in
 * a lower list, with toolbar buttons to create, edit and delete both. The hosting PropertyAssets
 * form drives the control through UpdateModules and ClearModules, which it subscribes to on load.
 * updateControl loads a property and re-enables the control, and clearControl empties and disables
 * it. Selecting a record reloads its events, and button state follows both the user's
 * asbestos-module permission and the current selections. Editing opens a modal property grid that
 * offers drop-down values from lists held on the business object, and a record is saved only after
 * that object's Validate accepts it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Lifespan.AsbestosModule;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// Asbestos module: the selected property's asbestos records (top) and the events of the chosen
    /// record (bottom). New/Edit open the record in a property grid; AsbestosBiz/AsbestosEventBiz
    /// validate it before it is saved.
    /// </summary>
    public class UserControlAsbestos : UserControl
    {
        /// <summary>
        /// Property whose records are shown; LoadFormData sets it, and new records and reloads
        /// after save or delete use it.
        /// </summary>
        public int PropertyCode;
        /// <summary>
        /// Held for the control's lifetime because EditAsbestos fills its lists and then hands it
        /// to EditRecord as the source of drop-down values.
        /// </summary>
        private AsbestosBiz asbestosBiz = new AsbestosBiz();
        private AsbestosEventBiz eventBiz = new AsbestosEventBiz();
        private ListView listViewAsbestos, listViewEvents;
        private ToolStrip toolStrip;
        private ToolStripButton buttonNew, buttonEdit, buttonDelete, buttonNewEvent, buttonEditEvent, buttonDeleteEvent;
        /// <summary>
        /// Signatures matching updateControl and clearControl, so each can re-invoke itself on the
        /// UI thread.
        /// </summary>
        private delegate void updateCall(int PropertyCode);
        private delegate void clearCall();

        public UserControlAsbestos()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The tool strip is added after the fill-docked split, so docking lays it out first and
        /// the split fills the space left below it.
        /// </summary>
        private void InitializeComponent()
        {
            SplitContainer split = new SplitContainer();
            toolStrip = new ToolStrip();
            listViewAsbestos = NewList("Sample ID", "Location", "Element", "Sample type", "Results", "Assessment date", "Next review");
            listViewEvents = NewList("Review date", "Action required", "Surveyor", "Consultant", "Comments");
            buttonNew = new ToolStripButton("&New", null, buttonNew_Click);
            buttonEdit = new ToolStripButton("&Edit", null, buttonEdit_Click);
            buttonDelete = new ToolStripButton("&Delete", null, buttonDelete_Click);
            buttonNewEvent = new ToolStripButton("New E&vent", null, buttonNewEvent_Click);
            buttonEditEvent = new ToolStripButton("Edit Even&t", null, buttonEditEvent_Click);
            buttonDeleteEvent = new ToolStripButton("Delete Event", null, buttonDeleteEvent_Click);
            SuspendLayout();
            toolStrip.Items.AddRange(new ToolStripItem[] { buttonNew, buttonEdit, buttonDelete, new ToolStripSeparator(), buttonNewEvent, buttonEditEvent, buttonDeleteEvent });
            listViewAsbestos.SelectedIndexChanged += listViewAsbestos_SelectedIndexChanged;
            listViewAsbestos.DoubleClick += buttonEdit_Click;
            listViewEvents.DoubleClick += buttonEditEvent_Click;
            split.Dock = DockStyle.Fill;
            split.Orientation = Orientation.Horizontal;
            split.Panel1.Controls.Add(listViewAsbestos);
            split.Panel2.Controls.Add(listViewEvents);
            Controls.Add(split);
            Controls.Add(toolStrip);
            Size = new System.Drawing.Size(600, 500);
            Load += UserControlAsbestos_Load;
            ResumeLayout(false);
            PerformLayout();
        }

        /// <summary>
        /// Builds a details-view list with one 110-pixel column per name; MultiSelect is off, so
        /// SelectedItems[0] is the only selection, and HideSelection is off, so the highlight stays
        /// while focus is in the other list.
        /// </summary>
        private static ListView NewList(params string[] columns)
        {
            ListView list = new ListView();
            list.Dock = DockStyle.Fill;
            list.View = View.Details;
            list.FullRowSelect = true;
            list.MultiSelect = false;
            list.HideSelection = false;
            foreach (string column in columns)
                list.Columns.Add(column, 110);
            return list;
        }

        /// <summary>
        /// Called from the parent form's UpdateModules event, possibly off the UI thread; Invoke
        /// runs the same method synchronously on the control's thread, which then takes the else
        /// branch.
        /// </summary>
        public void updateControl(int PropertyCode)
        {
            if (this.InvokeRequired)
            {
                updateCall d = new updateCall(updateControl);
                this.Invoke(d, new object[] { PropertyCode });
            }
            else { LoadFormData(PropertyCode); }
        }

        public void clearControl()
        {
            if (this.InvokeRequired)
            {
                clearCall d = new clearCall(clearControl);
                this.Invoke(d, new object[] { });
            }
            else { Clear(); }
        }

        /// <summary>
        /// Both lists are cleared because a reload leaves no record selected, so no events belong
        /// on screen. A load failure is reported and the control is still re-enabled with empty
        /// lists.
        /// </summary>
        private void LoadFormData(int PropertyCode)
        {
            this.PropertyCode = PropertyCode;
            listViewAsbestos.Items.Clear();
            listViewEvents.Items.Clear();
            try
            {
                foreach (Asbestos a in asbestosBiz.LoadAllUnderProperty(PropertyCode, Utilities.CreateSqlServer()))
                {
                    // Location1 and Location2 are joined by one space, e.g. "Block A" and "Roof"
                    // give "Block A Roof".
                    ListViewItem item = new ListViewItem(new string[] { a.SampleID, a.Location1 + " " + a.Location2, a.ElementType,
                        asbestosBiz.GetDisplaySampleType(a), a.SampleResults, DateText(a.AssessmentDate), DateText(a.NextReviewDate) });
                    item.ForeColor = asbestosBiz.GetDisplayColour(a);
                    // The record is kept in Tag so SelectedAsbestos can return it without another
                    // query.
                    item.Tag = a;
                    listViewAsbestos.Items.Add(item);
                }
            }
            catch (Exception e)
            {
                MessageBox.Show("Asbestos records for Address with PropertyCode '" + PropertyCode + "' could not be retrieved from the database: " + Environment.NewLine + Environment.NewLine + e.Message);
            }
            this.Enabled = true;
            EnableButtons();
        }

        /// <summary>
        /// A missing date shows as an empty cell.
        /// </summary>
        private static string DateText(DateTime? date)
        {
            return date.HasValue ? date.Value.ToShortDateString() : "";
        }

        /// <summary>
        /// Disabled until the next updateControl, which re-enables it in LoadFormData.
        /// </summary>
        private void Clear()
        {
            this.Enabled = false;
            listViewAsbestos.Items.Clear();
            listViewEvents.Items.Clear();
        }

        private Asbestos SelectedAsbestos
        {
            get { return listViewAsbestos.SelectedItems.Count > 0 ? (Asbestos)listViewAsbestos.SelectedItems[0].Tag : null; }
        }

        private AsbestosEvent SelectedEvent
        {
            get { return listViewEvents.SelectedItems.Count > 0 ? (AsbestosEvent)listViewEvents.SelectedItems[0].Tag : null; }
        }

        /// <summary>
        /// Only a ModulesAsbestos value of exactly 1 permits changes; any other value disables
        /// every button. Edit, Delete and New Event also need a selected record, and the event
        /// buttons need a selected event.
        /// </summary>
        private void EnableButtons()
        {
            bool allowed = SystemSettings.CurrentUser.ModulesAsbestos == 1;
            buttonNew.Enabled = allowed;
            buttonEdit.Enabled = buttonDelete.Enabled = buttonNewEvent.Enabled = allowed && SelectedAsbestos != null;
            buttonEditEvent.Enabled = buttonDeleteEvent.Enabled = allowed && SelectedEvent != null;
        }

        /// <summary>
        /// Called whenever the record selection changes; with nothing selected the events list
        /// stays empty and the event buttons disable.
        /// </summary>
        private void LoadEvents()
        {
            listViewEvents.Items.Clear();
            Asbestos a = SelectedAsbestos;
            if (a != null)
            {
                foreach (AsbestosEvent ev in eventBiz.LoadAllUnderAssessment(a.AsbestosHeaderCode, Utilities.CreateSqlServer()))
                {
                    ListViewItem item = new ListViewItem(new string[] { DateText(ev.ReviewDate), ev.ActionRequired, ev.SurveyorName, ev.ConsultantName, ev.Comments });
                    item.Tag = ev;
                    listViewEvents.Items.Add(item);
                }
            }
            EnableButtons();
        }

        private void listViewAsbestos_SelectedIndexChanged(object sender, EventArgs e)
        {
            LoadEvents();
        }

        /// <summary>
        /// Shows the record in a property grid; OK is refused (the dialog stays open with the
        /// message) while validate fails.
        /// </summary>
        private bool EditRecord(string title, object record, Func<bool> validate, Func<string> message, object lists, Action<string> changed)
        {
            // Set before the provider is attached, because ListDescriptor and ListConverter read
            // this static field while the grid builds its rows.
            ListConverter.Lists = lists;
            ListProvider provider = new ListProvider(record);
            // The provider is added for this one instance and removed in the finally block once
            // the dialog closes, so the list converters affect no other objects.
            TypeDescriptor.AddProvider(provider, record);
            using (Form f = new Form())
            {
                PropertyGrid grid = new PropertyGrid();
                Button ok = new Button(), cancel = new Button();
                FlowLayoutPanel buttons = new FlowLayoutPanel();
                grid.Dock = DockStyle.Fill;
                grid.SelectedObject = record;
                grid.PropertySort = PropertySort.Alphabetical;
                grid.ToolbarVisible = false;
                // Each change runs the module's own rules (sample ID, results, scores, costs) and shows their outcome.
                grid.PropertyValueChanged += delegate (object sender, PropertyValueChangedEventArgs e)
                {
                    try { changed(e.ChangedItem.PropertyDescriptor.Name); }
                    catch (Exception ex) { MessageBox.Show(ex.Message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning); }
                    // Refresh redraws values that the change handler may have set on other fields.
                    grid.Refresh();
                };
                ok.Text = "OK";
                ok.DialogResult = DialogResult.OK;
                cancel.Text = "Cancel";
                cancel.DialogResult = DialogResult.Cancel;
                buttons.Dock = DockStyle.Bottom;
                buttons.Height = 34;
                buttons.FlowDirection = FlowDirection.RightToLeft;
                // With right-to-left flow, Cancel, added first, sits at the right edge and OK to
                // its left.
                buttons.Controls.AddRange(new Control[] { cancel, ok });
                f.Controls.Add(grid);
                f.Controls.Add(buttons);
                f.Text = title;
                f.ClientSize = new System.Drawing.Size(460, 560);
                f.StartPosition = FormStartPosition.CenterParent;
                f.AcceptButton = ok;
                f.CancelButton = cancel;
                f.FormClosing += delegate (object sender, FormClosingEventArgs e)
                {
                    // Validation runs only when the dialog is closing with OK; Cancel, Escape or
                    // the close box skip it. Cancelling the close keeps the dialog open so the
                    // user can correct the values.
                    if (f.DialogResult == DialogResult.OK && !validate())
                    {
                        MessageBox.Show(message(), title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        e.Cancel = true;
                    }
                };
                try { return f.ShowDialog(this) == DialogResult.OK; }
                finally { TypeDescriptor.RemoveProvider(provider, record); }
            }
        }

        /// <summary>
        /// Offers the business object's list for a field (its public field "&lt;name&gt;List"; the actions
        /// use ActionList) as the grid's drop-down values.
        /// </summary>
        private class ListProvider : TypeDescriptionProvider
        {
            /// <summary>
            /// Wraps the record's current provider so the base call returns the normal descriptor,
            /// which ListDescriptor then adjusts.
            /// </summary>
            public ListProvider(object record) : base(TypeDescriptor.GetProvider(record)) { }
            public override ICustomTypeDescriptor GetTypeDescriptor(Type objectType, object instance)
            {
                return new ListDescriptor(base.GetTypeDescriptor(objectType, instance));
            }
        }

        private class ListDescriptor : CustomTypeDescriptor
        {
            public ListDescriptor(ICustomTypeDescriptor parent) : base(parent) { }
            public override PropertyDescriptorCollection GetProperties(Attribute[] attributes)
            {
                List<PropertyDescriptor> properties = new List<PropertyDescriptor>();
                foreach (PropertyDescriptor p in base.GetProperties(attributes))
                {
                    // Each property with a matching list field is recreated with ListConverter as
                    // its converter; all others pass through unchanged.
                    properties.Add(ListConverter.Field(p.Name) == null ? p : TypeDescriptor.CreateProperty(p.ComponentType, p, new TypeConverterAttribute(typeof(ListConverter))));
                }
                return new PropertyDescriptorCollection(properties.ToArray());
            }
            public override PropertyDescriptorCollection GetProperties() { return GetProperties(null); }
        }

        private class ListConverter : StringConverter
        {
            public static object Lists;
            public static System.Reflection.FieldInfo Field(string property)
            {
                // Maps a property name to a field name: every property starting with "Action" uses
                // "ActionList", "ElementType" uses "ElementList", and e.g. "SampleType" uses
                // "SampleTypeList". Matching ignores case and looks only at public instance
                // fields; no match returns null.
                return Lists.GetType().GetField((property.StartsWith("Action") ? "Action" : property == "ElementType" ? "Element" : property) + "List", System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.IgnoreCase);
            }
            public override bool GetStandardValuesSupported(ITypeDescriptorContext context) { return true; }
            /// <summary>
            /// Lists the Text of each ListItem in the field; StringConverter's values are not
            /// exclusive, so the user may still type other text.
            /// </summary>
            public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
            {
                List<string> values = new List<string>();
                foreach (ListItem item in (List<ListItem>)Field(context.PropertyDescriptor.Name).GetValue(Lists))
                    values.Add(item.Text);
                return new StandardValuesCollection(values);
            }
        }

        private void EditAsbestos(Asbestos a, EditMode mode)
        {
            SQLServer server = Utilities.CreateSqlServer();
            // Static lists are filled for every edit, dynamic lists only for an existing record
            // because they are filled from that record.
            asbestosBiz.PopulateStaticLists(server);
            if (mode == EditMode.Update)
                asbestosBiz.PopulateDynamicLists(a, server);
            if (EditRecord("Asbestos", a, () => asbestosBiz.Validate(a), () => asbestosBiz.ValidationMessage, asbestosBiz, delegate (string field)
            {
                // The field name picks the business rule: SampleType and SampleResults have their
                // own handlers, and every other field goes to State_Changed. All of them share the
                // server created above.
                if (field == "SampleType") asbestosBiz.SampleType_Changed(a, server, mode);
                else if (field == "SampleResults") asbestosBiz.SampleResults_Changed(a, server);
                else asbestosBiz.State_Changed(a, server);
            }))
            {
                asbestosBiz.Save(a, mode, Utilities.CreateSqlServer());
                // A full reload clears both lists and the selection, so the events list is empty
                // after an asbestos save.
                LoadFormData(PropertyCode);
            }
        }

        private void EditEvent(AsbestosEvent ev, EditMode mode)
        {
            eventBiz.PopulateStaticLists(Utilities.CreateSqlServer());
            // Events have no per-field rules, so the empty handler leaves each change to the grid
            // refresh alone.
            if (EditRecord("Asbestos Event", ev, () => eventBiz.Validate(ev), () => eventBiz.ValidationMessage, eventBiz, delegate (string field) { }))
            {
                eventBiz.Save(ev, mode, Utilities.CreateSqlServer());
                // Reloads only the events of the still-selected record; the upper list is
                // untouched.
                LoadEvents();
            }
        }

        private void buttonNew_Click(object sender, EventArgs e)
        {
            // Defaults for a new record: the current property, active, assessed today, with empty
            // text for results and action taken.
            Asbestos a = new Asbestos();
            a.PropertyCode = PropertyCode;
            a.Active = true;
            a.AssessmentDate = DateTime.Today;
            a.SampleResults = a.ActionTaken = string.Empty;
            EditAsbestos(a, EditMode.Create);
        }

        private void buttonEdit_Click(object sender, EventArgs e)
        {
            // The Enabled check matters because a double-click on the list also calls this handler
            // and bypasses the button's disabled state.
            if (SelectedAsbestos != null && buttonEdit.Enabled)
                EditAsbestos((Asbestos)SelectedAsbestos.Clone(), EditMode.Update);
        }

        private void buttonDelete_Click(object sender, EventArgs e)
        {
            Asbestos a = SelectedAsbestos;
            if (a == null || MessageBox.Show("Delete asbestos record " + a.SampleID + "?", "Asbestos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;
            asbestosBiz.Remove(a.AsbestosHeaderCode, Utilities.CreateSqlServer());
            LoadFormData(PropertyCode);
        }

        private void buttonNewEvent_Click(object sender, EventArgs e)
        {
            Asbestos a = SelectedAsbestos;
            if (a == null)
                return;
            // The new event is tied to the selected record through its header code and property,
            // and is reviewed today by default.
            AsbestosEvent ev = new AsbestosEvent();
            ev.PropertyCode = PropertyCode;
            ev.AsbestosHeaderCode = a.AsbestosHeaderCode;
            ev.ReviewDate = DateTime.Today;
            EditEvent(ev, EditMode.Create);
        }

        private void buttonEditEvent_Click(object sender, EventArgs e)
        {
            if (SelectedEvent != null && buttonEditEvent.Enabled)
                EditEvent((AsbestosEvent)SelectedEvent.Clone(), EditMode.Update);
        }

        private void buttonDeleteEvent_Click(object sender, EventArgs e)
        {
            AsbestosEvent ev = SelectedEvent;
            if (ev == null || MessageBox.Show("Delete this event?", "Asbestos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;
            // Events are removed by their own AsbestosDataCode, unlike records, which use
            // AsbestosHeaderCode.
            eventBiz.Remove(ev.AsbestosDataCode, Utilities.CreateSqlServer());
            LoadEvents();
        }

        private void UserControlAsbestos_Load(object sender, EventArgs e)
        {
            // The control must be hosted on a PropertyAssets form; starting disabled means nothing
            // is editable until the form raises UpdateModules.
            PropertyAssets parent = (PropertyAssets)this.ParentForm;
            parent.UpdateModules += new Lifespan.PropertyAssets.UpdateHandler(updateControl);
            parent.ClearModules += new Lifespan.PropertyAssets.ClearHandler(clearControl);

            this.Enabled = false;
        }

        protected override void OnHandleDestroyed(EventArgs e)
        {
            PropertyAssets parent = (PropertyAssets)this.ParentForm;
            if (parent != null)
            {
                // New delegates with the same target and method compare equal to those added on
                // load, so these lines remove the subscriptions and the form stops calling this
                // destroyed control.
                parent.UpdateModules -= new PropertyAssets.UpdateHandler(updateControl);
                parent.ClearModules -= new PropertyAssets.ClearHandler(clearControl);
            }
            base.OnHandleDestroyed(e);
        }
    }
}
