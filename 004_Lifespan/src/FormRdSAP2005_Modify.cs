using System;
using Lifespan.Core;
using System.Windows.Forms;


namespace Lifespan
{
    public partial class FormRdSAP2005_Modify : Form
    {

        public event UpdateHandler UpdateParentControl
        {
            add { eg += value; }
            remove { eg -= value; }
        }

        public bool ShowCalcErrors = true;
        int CurrentCloneType = 2;
        bool fCascade = true;

        string strSelectedBoilerDatabaseVersion = "";

        string strSelectedStoreType = "";
        string strSelectedStoreInsulationType = "";
        string strSelectedLastYearOfManufacture = "";

        string strSelectedMainType = "";
        string strSelectedFlueType = "";

        string PrimaryHeatingType2 = "";
        string HeatingCodeControls = "0";


        /// <summary>
        /// Form constructor
        /// </summary>
        public FormRdSAP2005_Modify()
        {
            InitializeComponent();
            // Each instance writes its log header during construction.
            mLogs = new Core.LogFile("FormRdSAP2005");
            mLogs.WriteLogFileHeader();
        }

        /// <summary>
        /// Certain values need to be available in this form.
        /// </summary>
        public void LoadFormData(int PropertyCode, Lifespan.Core.Utilities.EditMode editmodeIn)
        {
            // The parameter shadows the member, so "this." is required; without it only the
            // parameter would change.
            this.PropertyCode = PropertyCode;
            editmode = editmodeIn;

        }


        /// <summary>
        /// Called before it appears in the UI. Calls the form shown code.
        /// </summary>
        public void ForceForm_ShownInBackground()
        {
            // The sender and arguments are fresh objects, so the shown setup must not depend on
            // either; it runs without the form being displayed.
            Form_Shown(new Object(), new EventArgs());
        }
    }
}
