/*
 * Prepares the Ecohomes edit form before the user works with it. The constructor builds the
 * designer controls, and Form_Load then registers three text inputs with the validator, fills the
 * SiteReference list from the database, and writes a credit figure into every label ending in "Av"
 * through one EcohomesBusObj. LoadFormData stores a property code and edit mode for the rest of
 * the partial class, and Form_Load reads neither value. The form also owns two separate Ecohomes
 * instances, the validator and an update event, all created or declared here and shared with the
 * class's other parts.
 */
#region Namespaces

using System;
using System.Linq;
using System.Data;
using System.Windows.Forms;

using Lifespan.Core;
using Lifespan.Business_Objects;
using Lifespan.Transfer_Objects;

#endregion

namespace Lifespan   
{
    public partial class FormEcohomes_Modify : Form    
    {
        /// <summary>
        /// InitializeComponent creates the controls this class uses, such as SiteReference and the
        /// "Av" labels, so it has to run before Form_Load or anything else touches them.
        /// </summary>
        public FormEcohomes_Modify()         
        {
            InitializeComponent();

        }

        /// <summary>
        /// Runs three steps in a fixed order: validator registration, then the site reference
        /// query, then the credit labels. A database failure in the second step is caught, so the
        /// labels are still filled.
        /// </summary>
        public void Form_Load(object sender, EventArgs e)        
        {
            // The three fields are registered the same way, with the same input type and final
            // argument, so each field's rule can be changed by editing only its own line.
            validator.Add(SiteReference, Validator.InputType.FreeText, "Site Reference", 50);
            validator.Add(HouseType, Validator.InputType.FreeText, "House Type", 50);
            validator.Add(AgeBand, Validator.InputType.FreeText, "Age Band", 50);


            // A new connection object is made for this one query and is disposed in the finally
            // block below, whether the query succeeds or throws.
            Common.SQLServer sql = Lifespan.Core.Utilities.CreateSqlServer();

            try
            {
                // "distinct" makes each site reference appear once in the list. An empty table
                // adds no items and shows no message.
                DataTable table = sql.GetDataTable("select distinct [SiteReference] from [Surveys - Ecohomes]");
                for (int i = 0; i < table.Rows.Count; i++)
                {
                    // Column 0 is the only column selected. ToString on a DBNull cell yields an
                    // empty string, so a null site reference becomes a blank entry rather than an
                    // exception.
                    SiteReference.Items.Add(table.Rows[i][0].ToString());
                }
            }
            catch (Exception ex)
            {
                // The error is only reported. The method carries on, so the form still opens with
                // an empty or partly filled list.
                MessageBox.Show("Unable to populate list of existing Site References:\r\n\r\n"
                    + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // Disposing in finally releases the connection on both the success path and the
                // error path.
                sql.Dispose();
            }

            // One business object serves every credit lookup below. None of these calls is wrapped
            // in a try block, so an exception from GetAvailableCredits ends Form_Load early.
            EcohomesBusObj EcohomesBusObject = new EcohomesBusObj();

            // Each key string matches the label name without its "Av" suffix, for example Man1Av
            // gets "Man1". The keys are plain strings, so a misspelt key is not caught at compile
            // time.
            Man1Av.Text = EcohomesBusObject.GetAvailableCredits("Man1").ToString();

            Man1aAv.Text = EcohomesBusObject.GetAvailableCredits("Man1a").ToString();

            Man1bAv.Text = EcohomesBusObject.GetAvailableCredits("Man1b").ToString();

            Man1bOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Man1bOption1").ToString();

            Man1bOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Man1bOption2").ToString();

            Man2Av.Text = EcohomesBusObject.GetAvailableCredits("Man2").ToString();

            Man2aAv.Text = EcohomesBusObject.GetAvailableCredits("Man2a").ToString();

            Man2bAv.Text = EcohomesBusObject.GetAvailableCredits("Man2b").ToString();

            Man3Av.Text = EcohomesBusObject.GetAvailableCredits("Man3").ToString();

            Man3aAv.Text = EcohomesBusObject.GetAvailableCredits("Man3a").ToString();

            Man3bAv.Text = EcohomesBusObject.GetAvailableCredits("Man3b").ToString();

            Man4Av.Text = EcohomesBusObject.GetAvailableCredits("Man4").ToString();

            Man4aAv.Text = EcohomesBusObject.GetAvailableCredits("Man4a").ToString();

            // Option keys can nest a letter under a numbered option, as with "Man4aOption1a" and
            // "Man4aOption1b" beside "Man4aOption2".
            Man4aOption1aAv.Text = EcohomesBusObject.GetAvailableCredits("Man4aOption1a").ToString();

            Man4aOption1bAv.Text = EcohomesBusObject.GetAvailableCredits("Man4aOption1b").ToString();

            Man4aOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Man4aOption2").ToString();

            // The section total is looked up by its own key, "ManTotal", and is not summed from
            // the labels above. It shows whatever the business object returns for that key, even
            // if that differs from the sum of the items.
            ManTotalAv.Text = EcohomesBusObject.GetAvailableCredits("ManTotal").ToString();

            // The energy section follows the same order as management: each item, then its
            // lettered parts and options, then "EneTotal" at the end.
            Ene1Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1").ToString();

            Ene1aAv.Text = EcohomesBusObject.GetAvailableCredits("Ene1a").ToString();

            Ene1aOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1aOption1").ToString();

            Ene1aOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1aOption2").ToString();

            Ene1bAv.Text = EcohomesBusObject.GetAvailableCredits("Ene1b").ToString();

            Ene1bOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1bOption1").ToString();

            Ene1bOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1bOption2").ToString();

            Ene1bOption3Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1bOption3").ToString();

            Ene1cAv.Text = EcohomesBusObject.GetAvailableCredits("Ene1c").ToString();

            Ene1dAv.Text = EcohomesBusObject.GetAvailableCredits("Ene1d").ToString();

            Ene1eAv.Text = EcohomesBusObject.GetAvailableCredits("Ene1e").ToString();

            Ene1eOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1eOption1").ToString();

            Ene1eOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1eOption2").ToString();

            Ene1eOption3Av.Text = EcohomesBusObject.GetAvailableCredits("Ene1eOption3").ToString();

            Ene1fAv.Text = EcohomesBusObject.GetAvailableCredits("Ene1f").ToString();

            Ene2Av.Text = EcohomesBusObject.GetAvailableCredits("Ene2").ToString();

            Ene2aAv.Text = EcohomesBusObject.GetAvailableCredits("Ene2a").ToString();

            Ene2bAv.Text = EcohomesBusObject.GetAvailableCredits("Ene2b").ToString();

            Ene2cAv.Text = EcohomesBusObject.GetAvailableCredits("Ene2c").ToString();

            Ene2dAv.Text = EcohomesBusObject.GetAvailableCredits("Ene2d").ToString();

            Ene3Av.Text = EcohomesBusObject.GetAvailableCredits("Ene3").ToString();

            Ene3aAv.Text = EcohomesBusObject.GetAvailableCredits("Ene3a").ToString();

            Ene3aOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Ene3aOption1").ToString();

            Ene3aOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Ene3aOption2").ToString();

            Ene3bAv.Text = EcohomesBusObject.GetAvailableCredits("Ene3b").ToString();

            Ene4Av.Text = EcohomesBusObject.GetAvailableCredits("Ene4").ToString();

            Ene4aAv.Text = EcohomesBusObject.GetAvailableCredits("Ene4a").ToString();

            Ene4aOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Ene4aOption1").ToString();

            Ene4aOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Ene4aOption2").ToString();

            Ene5Av.Text = EcohomesBusObject.GetAvailableCredits("Ene5").ToString();

            Ene5aAv.Text = EcohomesBusObject.GetAvailableCredits("Ene5a").ToString();

            Ene6Av.Text = EcohomesBusObject.GetAvailableCredits("Ene6").ToString();

            Ene6aAv.Text = EcohomesBusObject.GetAvailableCredits("Ene6a").ToString();

            Ene6bAv.Text = EcohomesBusObject.GetAvailableCredits("Ene6b").ToString();

            EneTotalAv.Text = EcohomesBusObject.GetAvailableCredits("EneTotal").ToString();

            Tra1Av.Text = EcohomesBusObject.GetAvailableCredits("Tra1").ToString();

            // Transport splits its options into an Urban group and a Rural group under the single
            // item Tra1, and all of them are shown together.
            Tra1UrbanOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Tra1UrbanOption1").ToString();

            Tra1UrbanOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Tra1UrbanOption2").ToString();

            Tra1RuralOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Tra1RuralOption1").ToString();

            Tra1RuralOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Tra1RuralOption2").ToString();

            Tra1RuralOption3Av.Text = EcohomesBusObject.GetAvailableCredits("Tra1RuralOption3").ToString();

            Tra1RuralOption4Av.Text = EcohomesBusObject.GetAvailableCredits("Tra1RuralOption4").ToString();

            TraTotalAv.Text = EcohomesBusObject.GetAvailableCredits("TraTotal").ToString();

            // Each remaining section (Pol, Wat, Hea, Was) repeats the pattern of items, parts and
            // options followed by a "...Total" key.
            Pol1Av.Text = EcohomesBusObject.GetAvailableCredits("Pol1").ToString();

            Pol1aAv.Text = EcohomesBusObject.GetAvailableCredits("Pol1a").ToString();

            Pol1aOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Pol1aOption1").ToString();

            Pol1aOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Pol1aOption2").ToString();

            PolTotalAv.Text = EcohomesBusObject.GetAvailableCredits("PolTotal").ToString();

            Wat1Av.Text = EcohomesBusObject.GetAvailableCredits("Wat1").ToString();

            Wat1aAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1a").ToString();

            Wat1bAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1b").ToString();

            Wat1cAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1c").ToString();

            Wat1cOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Wat1cOption1").ToString();

            Wat1cOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Wat1cOption2").ToString();

            Wat1cOption3Av.Text = EcohomesBusObject.GetAvailableCredits("Wat1cOption3").ToString();

            Wat1dAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1d").ToString();

            Wat1eAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1e").ToString();

            Wat1fAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1f").ToString();

            Wat1gAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1g").ToString();

            Wat1hAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1h").ToString();

            Wat1iAv.Text = EcohomesBusObject.GetAvailableCredits("Wat1i").ToString();

            Wat2Av.Text = EcohomesBusObject.GetAvailableCredits("Wat2").ToString();

            Wat2aAv.Text = EcohomesBusObject.GetAvailableCredits("Wat2a").ToString();

            WatTotalAv.Text = EcohomesBusObject.GetAvailableCredits("WatTotal").ToString();

            Hea1Av.Text = EcohomesBusObject.GetAvailableCredits("Hea1").ToString();

            Hea1aAv.Text = EcohomesBusObject.GetAvailableCredits("Hea1a").ToString();

            Hea2Av.Text = EcohomesBusObject.GetAvailableCredits("Hea2").ToString();

            Hea2aAv.Text = EcohomesBusObject.GetAvailableCredits("Hea2a").ToString();

            Hea3Av.Text = EcohomesBusObject.GetAvailableCredits("Hea3").ToString();

            Hea3aAv.Text = EcohomesBusObject.GetAvailableCredits("Hea3a").ToString();

            Hea3aOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Hea3aOption1").ToString();

            Hea3aOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Hea3aOption2").ToString();

            Hea3aOption3Av.Text = EcohomesBusObject.GetAvailableCredits("Hea3aOption3").ToString();

            Hea3aOption4Av.Text = EcohomesBusObject.GetAvailableCredits("Hea3aOption4").ToString();

            HeaTotalAv.Text = EcohomesBusObject.GetAvailableCredits("HeaTotal").ToString();

            Was1Av.Text = EcohomesBusObject.GetAvailableCredits("Was1").ToString();

            Was1aAv.Text = EcohomesBusObject.GetAvailableCredits("Was1a").ToString();

            Was1bAv.Text = EcohomesBusObject.GetAvailableCredits("Was1b").ToString();

            Was1cAv.Text = EcohomesBusObject.GetAvailableCredits("Was1c").ToString();

            Was1dAv.Text = EcohomesBusObject.GetAvailableCredits("Was1d").ToString();

            Was2Av.Text = EcohomesBusObject.GetAvailableCredits("Was2").ToString();

            Was2aAv.Text = EcohomesBusObject.GetAvailableCredits("Was2a").ToString();

            Was2aOption1Av.Text = EcohomesBusObject.GetAvailableCredits("Was2aOption1").ToString();

            Was2aOption2Av.Text = EcohomesBusObject.GetAvailableCredits("Was2aOption2").ToString();

            Was3Av.Text = EcohomesBusObject.GetAvailableCredits("Was3").ToString();

            Was3aAv.Text = EcohomesBusObject.GetAvailableCredits("Was3a").ToString();

            WasTotalAv.Text = EcohomesBusObject.GetAvailableCredits("WasTotal").ToString();

            // The overall total is also fetched by key rather than added up from the section
            // totals, and it is the last label filled.
            TotalAv.Text = EcohomesBusObject.GetAvailableCredits("Total").ToString();
        }


        #region Public Methods

        /// <summary>
        /// Initializes various variables that the form
        /// uses to do its job
        /// </summary>
        public void LoadFormData(int PropertyCodeIn, Utilities.EditMode editmodeIn)
        {
            // Both values are only stored here. Nothing is queried or shown, and Form_Load above
            // does not use either value.
            PropertyCode = PropertyCodeIn;
            editmode = editmodeIn;
        }

        #endregion

        /// <summary>
        /// Created together with the form, so members of this partial class never find it null.
        /// </summary>
        private Ecohomes CurrentEcohomes = new Ecohomes();

        /// <summary>
        /// A separate instance from CurrentEcohomes, so changes made to one object do not show up
        /// in the other.
        /// </summary>
        private Ecohomes InitialEcohomes = new Ecohomes();

        //* The Validator class.
        private Validator validator = new Validator(); 

        #region Events

        /// <summary>
        /// Like any C# event, this stays null until a handler subscribes, so code that raises it
        /// needs a null check.
        /// </summary>
        public event UpdateHandler UpdateParentControl;

        #endregion

}
}
