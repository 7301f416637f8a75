using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Lifespan.Custom_Controls
{
    /// <summary>
    /// The base checkbox control does not inherently have a readonly state. 
    /// This was added so that the checkboxes could be allowed to be populated 
    /// but not changed
    /// </summary>
    public class EnhancedCheckBox : CheckBox
    {
        private IContainer components;

        /// <summary>
        /// Defaults to false, so the control acts as a normal checkbox until ReadOnly is set.
        /// </summary>
        bool IsReadOnly = false;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }

        /// <summary>
        /// Ignores clicks while the checkbox is read-only.
        /// </summary>
        /// <param name="e"></param>
        protected override void OnClick(EventArgs e)
        {
            // Skipping base.OnClick stops the toggle and the Click event. Checked can still be set
            // from code, which is how values are populated.
            if (!IsReadOnly)
            {
                base.OnClick(e);
            }
        }

        /// <summary>
        /// These attributes expose ReadOnly in the designer property grid under Appearance.
        /// </summary>
        [Category("Appearance")]
        [Browsable(true)]
        [Description("Does not allow the state of the checkbox to be changed.")]
        public bool ReadOnly
        {
            get { return IsReadOnly; }
            set { this.IsReadOnly = value; }
        }
    }
}
