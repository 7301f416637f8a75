/*
 * Copies the chosen survey modules of one source property onto each ticked property other than the
 * source. CopyOptions holds one bool per module. LoadFormData turns each of its fields into a
 * checkbox keyed by field name, so the strings in CopyModules must match those field names.
 * SaveFields collects the targets, confirms, reloads the source for each target and calls
 * CopyModules. FormCloneProperties and FormCopyProperty also reuse CopyModules with their own
 * tests.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    /// <summary>
    /// Copies the chosen survey modules of one property onto every ticked property of the address
    /// list (CopyPropertyDetails loads the source once and writes it under each target's code).
    /// </summary>
    public class FormCopyComponents : FormSettingsFields
    {
        /// <summary>Which modules to copy; new CopyOptions(true) picks them all.</summary>
        public class CopyOptions
        {
            /// <summary>
            /// Each name starts with "Copy", and the form labels strip those four characters.
            /// Adding a module needs a new field here and a new line in CopyModules.
            /// </summary>
            public bool CopyAttributes, CopyDecentHomes, CopyEcohomes, CopySAP2001, CopySAP2005, CopySAP2009, CopySAP2009_991,
                CopySpecialistSurveys, CopyPhotographs, CopyDrawings, CopyHhsrs, CopyWHQS, CopyDocuments, CopyMaintenance,
                CopyAppliances, CopyAsbestos, CopyFire, CopyWater;

            public CopyOptions(bool All)
            {
                // Reflection sets each public field, so CopyOptions(false) picks no module. Any
                // field added here must be a bool, or SetValue and the (bool) casts fail.
                foreach (System.Reflection.FieldInfo field in GetType().GetFields())
                    field.SetValue(this, All);
            }
        }

        /// <summary>
        /// Set by LoadFormData, which must run before SaveFields.
        /// </summary>
        private int SourcePropertyCode;
        private Dictionary<string, CheckBox> boxes = new Dictionary<string, CheckBox>();

        public void LoadFormData(int SourcePropertyCodeIn, CopyOptions Options)
        {
            SourcePropertyCode = SourcePropertyCodeIn;
            Text = "Copy Components to the Ticked Properties";
            foreach (System.Reflection.FieldInfo field in typeof(CopyOptions).GetFields())
            {
                CheckBox box = new CheckBox();
                // Each checkbox starts from the matching option value that the caller passed in.
                box.Checked = (bool)field.GetValue(Options);
                box.AutoSize = true;
                AddField(field.Name.Substring(4).Replace('_', '.') + ":", box);
                boxes[field.Name] = box;
            }
        }

        private bool Chosen(string option)
        {
            // A name that is not a CopyOptions field throws KeyNotFoundException.
            return boxes[option].Checked;
        }

        protected override bool SaveFields()
        {
            ArrayList targets = Utilities.GetSelectedProperties(Utilities.paApply.paApplySelected, SourcePropertyCode);
            // The source is excluded so it is never copied onto itself. If it was the only ticked
            // property, the message below is shown and the form stays open.
            targets.Remove(SourcePropertyCode);
            if (targets.Count == 0)
            {
                MessageBox.Show("Tick the properties to copy the components to.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return false;
            }
            // Any answer other than Yes keeps the form open and writes nothing.
            if (MessageBox.Show("Copy the chosen components to " + targets.Count + " properties?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return false;
            Cursor.Current = Cursors.WaitCursor;
            CopyPropertyDetails copy = new CopyPropertyDetails(Utilities.CreateSqlServer());
            foreach (int target in targets)
            {
                // Loaded again for each target, since each Create call moves the loaded objects
                // onto the target's code.
                copy.LoadAllSurveyInformation(SourcePropertyCode);
                // Chosen is passed as the chooser, so the ticked checkboxes decide which modules
                // are written.
                CopyModules(copy, target, Chosen);
            }
            Cursor.Current = Cursors.Default;
            return true;
        }

        /// <summary>Writes each chosen module the source has under the target's code.</summary>
        internal static void CopyModules(CopyPropertyDetails copy, int target, Func<string, bool> chosen)
        {
            // A module is written only when it is chosen and the source has it, so missing modules
            // are skipped without error. Modules are written in this fixed order.
            if (chosen("CopyAttributes") && copy.AttributesExist) copy.CreateAttributes(target);
            if (chosen("CopyDecentHomes") && copy.DecentHomesExists) copy.CreateDecentHomes(target);
            if (chosen("CopyEcohomes") && copy.EcohomesExists) copy.CreateEcohomes(target);
            if (chosen("CopySAP2001") && copy.SAP2001Exists) copy.CreateSAP2001(target);
            if (chosen("CopySAP2005") && copy.SAP2005Exists) copy.CreateSAP2005(target);
            if (chosen("CopySAP2009") && copy.SAP2009Exists) copy.CreateSAP2009(target);
            if (chosen("CopySAP2009_991") && copy.SAP2009_991Exists) copy.CreateSAP2009_991(target);
            if (chosen("CopySpecialistSurveys") && copy.SpecialistSurveyExists) copy.CreateSpecialistSurveyData(target);
            if (chosen("CopyPhotographs") && copy.PhotographsExists) copy.CreatePhotograph(target);
            if (chosen("CopyDrawings") && copy.DrawingsExists) copy.CreateDrawing(target);
            if (chosen("CopyHhsrs") && copy.HhsrsExists) copy.CreateHhsrs(target);
            if (chosen("CopyWHQS") && copy.WHQSExists) copy.CreateWHQS(target);
            if (chosen("CopyDocuments") && copy.DocumentExists) copy.CreateDocument(target);
            if (chosen("CopyMaintenance") && copy.MaintenanceExists) copy.CreateMaintenance(target);
            if (chosen("CopyAppliances") && copy.ApplianceExists) copy.CreateAppliance(target);
            if (chosen("CopyAsbestos") && copy.AsbestosExists) copy.CreateAsbestos(target);
            if (chosen("CopyFire") && copy.FireExists) copy.CreateFire(target);
            if (chosen("CopyWater") && copy.WaterExists) copy.CreateWater(target);
        }
    }
}
