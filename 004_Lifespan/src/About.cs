using System.Reflection;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>The program's name, version and copyright, from its assembly attributes.</summary>
    public class About : Form
    {
        private Label labelProduct;
        private Label labelVersion;
        private Label labelCopyright;
        private Button buttonOk;

        public About()
        {
            // The labels are created in this call, so setting their Text before it would throw a
            // NullReferenceException.
            InitializeComponent();
            Assembly assembly = typeof(About).Assembly;
            labelProduct.Text = Application.ProductName;
            labelVersion.Text = "Version " + assembly.GetName().Version;
            object[] copyright = assembly.GetCustomAttributes(typeof(AssemblyCopyrightAttribute), false);
            labelCopyright.Text = copyright.Length > 0 ? ((AssemblyCopyrightAttribute)copyright[0]).Copyright : "";
        }

        private void InitializeComponent()
        {
            labelProduct = new Label();
            labelVersion = new Label();
            labelCopyright = new Label();
            buttonOk = new Button();
            SuspendLayout();
            labelProduct.Font = new System.Drawing.Font(Font.FontFamily, 14F, System.Drawing.FontStyle.Bold);
            labelProduct.Location = new System.Drawing.Point(12, 12);
            labelProduct.Size = new System.Drawing.Size(300, 28);
            labelVersion.Location = new System.Drawing.Point(12, 48);
            labelVersion.Size = new System.Drawing.Size(300, 20);
            labelCopyright.Location = new System.Drawing.Point(12, 72);
            labelCopyright.Size = new System.Drawing.Size(300, 20);
            buttonOk.DialogResult = DialogResult.OK;
            buttonOk.Location = new System.Drawing.Point(237, 104);
            buttonOk.Text = "&OK";
            Controls.AddRange(new Control[] { labelProduct, labelVersion, labelCopyright, buttonOk });
            AcceptButton = buttonOk;
            CancelButton = buttonOk;
            ClientSize = new System.Drawing.Size(324, 140);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "About";
            ResumeLayout(false);
        }
    }
}
