/*
 * Builds the Windows Forms analysis form, whose designer code creates its controls, and gives each
 * new form a fresh Ecohomes transfer object and an empty list of selected improvements.
 */
using System;
using System.ComponentModel;
using System.Transactions;
using System.Security;
// ReSharper disable once CheckNamespace

#pragma warning disable 618
#pragma warning disable 219
#pragma warning disable 1634
namespace Lifespan
{
    public partial class FormEcohomes_Analysis : System.Windows.Forms.Form
    {
        private Lifespan.Transfer_Objects.Ecohomes TotalAwaiting = new Lifespan.Transfer_Objects.Ecohomes();
        /// <summary>
        /// ArrayList is untyped, so items come back as object and need a cast.
        /// </summary>
        private System.Collections.ArrayList SelectedImprovements = new System.Collections.ArrayList();

#region " Windows Form Designer generated code "

        public FormEcohomes_Analysis()
            : base()
        {
            // Creates the designer's controls; nothing on the form exists until this runs.
            InitializeComponent();
        }

        private void FormEcohomes_Analysis_Load(object sender, System.EventArgs e)
        {
        }

#endregion

    }
}
#pragma warning restore 1634
#pragma warning restore 219
#pragma warning restore 618
