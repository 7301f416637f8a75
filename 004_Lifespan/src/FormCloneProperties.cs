/*
 * Copies the survey modules of one source property, found by UPRN, onto each ticked property other
 * than the source. The constructor builds one checkbox per CopyOptions field, all ticked at first,
 * and keys each by its field name. SaveFields checks the UPRN, gathers the targets and asks for
 * confirmation. It then reloads the source for each target and passes the ticked names to
 * FormCopyComponents.CopyModules.
 */
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Clones the survey data of one property (given by its UPRN) onto every ticked property of
    /// the address list; the copied RdSAP surveys are written with CloneType 3 ("Cloned").
    /// </summary>
    public class FormCloneProperties : FormSettingsFields
    {
        private TextBox uprn;
        private Dictionary<string, CheckBox> boxes = new Dictionary<string, CheckBox>();

        public FormCloneProperties()
        {
            Text = "Clone Survey Data to the Ticked Properties";
            uprn = AddField("Source UPRN:", "");
            FormCopyComponents.CopyOptions options = new FormCopyComponents.CopyOptions(true);
            foreach (System.Reflection.FieldInfo field in typeof(FormCopyComponents.CopyOptions).GetFields())
            {
                CheckBox box = new CheckBox();
                box.Checked = (bool)field.GetValue(options);
                box.AutoSize = true;
                // The label drops the leading "Copy" and turns '_' into '.', so CopySAP2009_991 is
                // shown as "SAP2009.991:".
                AddField(field.Name.Substring(4).Replace('_', '.') + ":", box);
                // The key is the full field name, which is the string CopyModules passes to its
                // chooser.
                boxes[field.Name] = box;
            }
        }

        protected override bool SaveFields()
        {
            if (!Required(uprn, "source UPRN"))
                return false;
            SQLServer server = Utilities.CreateSqlServer();
            Address source = new AddressDao().SelectAddress(uprn.Text.Trim(), server);
            // If no address has this UPRN, the form stays open.
            if (source == null)
            {
                MessageBox.Show("No property has this UPRN.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
            ArrayList targets = Utilities.GetSelectedProperties(Utilities.paApply.paApplySelected, source.PropertyCode);
            // ArrayList.Remove drops the boxed source code if it is present, so the source is
            // never cloned onto itself. For example, five ticked properties including the source
            // give four targets.
            targets.Remove(source.PropertyCode);
            if (targets.Count == 0)
            {
                MessageBox.Show("Tick the properties to clone the survey data to.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return false;
            }
            if (MessageBox.Show("Clone the survey data of " + source.UPRN + " to " + targets.Count + " properties?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return false;
            Cursor.Current = Cursors.WaitCursor;
            CopyPropertyDetails copy = new CopyPropertyDetails(server);
            foreach (int target in targets)
            {
                // The source is reloaded for every target, for the same reason given in
                // FormCopyComponents.SaveFields.
                copy.LoadAllSurveyInformation(source.PropertyCode);
                // The chooser looks up the checkbox for each module name, so an unticked module is
                // skipped.
                FormCopyComponents.CopyModules(copy, target, option => boxes[option].Checked);
            }
            Cursor.Current = Cursors.Default;
            return true;
        }
    }
}
