/*
 * Modal dialog that lets the user pick an output format for a custom report export and hands the
 * choice back as an Aspose.Words SaveFormat. The caller shows the form, checks for
 * DialogResult.OK, and then reads the public SaveFormat field, which Ok_Click fills from the
 * checked radio button. Cancel and the help routes leave that field untouched.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using Lifespan.Core;
using Lifespan.Business_Objects;
using Aspose.Words;

namespace Lifespan
{
    public class CustomReports_ExportFormatted : Form
    {
        #region VARIABLES

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.RadioButton ExportAsText;
        private System.Windows.Forms.RadioButton ExportAsRtf;
        private System.Windows.Forms.RadioButton ExportAsHtml;
        private System.Windows.Forms.RadioButton ExportAsPdf;
        private System.Windows.Forms.RadioButton ExportAsWord;
        private System.Windows.Forms.Button Cancel;
        private System.Windows.Forms.Button Ok;

        /// <summary>
        /// Assigned only when Ok is clicked; after Cancel it keeps whatever value it already held.
        /// </summary>
        public SaveFormat SaveFormat;

        #endregion

        #region CONSTRUCTORS / DESTRUCTORS

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Child components are disposed only on an explicit Dispose call, not on the finalizer
            // path.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CustomReports_ExportFormatted));
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.ExportAsText = new System.Windows.Forms.RadioButton();
            this.ExportAsRtf = new System.Windows.Forms.RadioButton();
            this.ExportAsHtml = new System.Windows.Forms.RadioButton();
            this.ExportAsPdf = new System.Windows.Forms.RadioButton();
            this.ExportAsWord = new System.Windows.Forms.RadioButton();
            this.Cancel = new System.Windows.Forms.Button();
            this.Ok = new System.Windows.Forms.Button();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((AnchorStyles.Top | AnchorStyles.Left) 
                        | AnchorStyles.Right);
            this.groupBox1.Controls.Add(this.ExportAsText);
            this.groupBox1.Controls.Add(this.ExportAsRtf);
            this.groupBox1.Controls.Add(this.ExportAsHtml);
            this.groupBox1.Controls.Add(this.ExportAsPdf);
            this.groupBox1.Controls.Add(this.ExportAsWord);
            this.groupBox1.FlatStyle = FlatStyle.System;
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(252, 144);
            this.groupBox1.TabIndex = 8;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Export As";
            // 
            // ExportAsText
            // 
            this.ExportAsText.AutoSize = true;
            this.ExportAsText.FlatStyle = FlatStyle.System;
            this.ExportAsText.Location = new System.Drawing.Point(6, 114);
            this.ExportAsText.Name = "ExportAsText";
            this.ExportAsText.Size = new System.Drawing.Size(78, 18);
            this.ExportAsText.TabIndex = 4;
            this.ExportAsText.Text = "Plain Text";
            this.ExportAsText.UseVisualStyleBackColor = true;
            // 
            // ExportAsRtf
            // 
            this.ExportAsRtf.AutoSize = true;
            this.ExportAsRtf.FlatStyle = FlatStyle.System;
            this.ExportAsRtf.Location = new System.Drawing.Point(6, 90);
            this.ExportAsRtf.Name = "ExportAsRtf";
            this.ExportAsRtf.Size = new System.Drawing.Size(142, 18);
            this.ExportAsRtf.TabIndex = 3;
            this.ExportAsRtf.Text = "RTF (Rich Text Format)";
            this.ExportAsRtf.UseVisualStyleBackColor = true;
            // 
            // ExportAsHtml
            // 
            this.ExportAsHtml.AutoSize = true;
            this.ExportAsHtml.FlatStyle = FlatStyle.System;
            this.ExportAsHtml.Location = new System.Drawing.Point(6, 66);
            this.ExportAsHtml.Name = "ExportAsHtml";
            this.ExportAsHtml.Size = new System.Drawing.Size(121, 18);
            this.ExportAsHtml.TabIndex = 2;
            this.ExportAsHtml.Text = "HTML (Web Page)";
            this.ExportAsHtml.UseVisualStyleBackColor = true;
            // 
            // ExportAsPdf
            // 
            this.ExportAsPdf.AutoSize = true;
            this.ExportAsPdf.FlatStyle = FlatStyle.System;
            this.ExportAsPdf.Location = new System.Drawing.Point(6, 43);
            this.ExportAsPdf.Name = "ExportAsPdf";
            this.ExportAsPdf.Size = new System.Drawing.Size(52, 18);
            this.ExportAsPdf.TabIndex = 1;
            this.ExportAsPdf.Text = "PDF";
            this.ExportAsPdf.UseVisualStyleBackColor = true;
            // 
            // ExportAsWord
            // 
            this.ExportAsWord.AutoSize = true;
            this.ExportAsWord.Checked = true;
            this.ExportAsWord.FlatStyle = FlatStyle.System;
            this.ExportAsWord.Location = new System.Drawing.Point(6, 19);
            this.ExportAsWord.Name = "ExportAsWord";
            this.ExportAsWord.Size = new System.Drawing.Size(109, 18);
            this.ExportAsWord.TabIndex = 0;
            this.ExportAsWord.TabStop = true;
            this.ExportAsWord.Text = "Word Document";
            this.ExportAsWord.UseVisualStyleBackColor = true;
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
            this.Cancel.Location = new System.Drawing.Point(189, 173);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(75, 31);
            this.Cancel.TabIndex = 10;
            this.Cancel.Text = "C&ancel";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
            // 
            // Ok
            // 
            this.Ok.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
            this.Ok.Location = new System.Drawing.Point(108, 173);
            this.Ok.Name = "Ok";
            this.Ok.Size = new System.Drawing.Size(75, 31);
            this.Ok.TabIndex = 9;
            this.Ok.Text = "&Ok";
            this.Ok.UseVisualStyleBackColor = true;
            this.Ok.Click += new System.EventHandler(this.Ok_Click);
            // 
            // CustomReports_ExportFormatted
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(276, 213);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.Ok);
            this.Controls.Add(this.groupBox1);
            this.HelpButton = true;
            this.Icon = Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(292, 249);
            this.Name = "CustomReports_ExportFormatted";
            this.Text = "Export Report";
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.CustomReports_ExportFormatted_HelpButtonClicked);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.CustomReports_ExportFormatted_HelpRequested);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);

        }
        #endregion

        /// <summary>
        /// Default class constructor 
        /// </summary>
        public CustomReports_ExportFormatted()
        {
            InitializeComponent();
        }

        #endregion

        #region ACTION CONTROLS

        /// <summary>
        /// The radio buttons share one group box, and Word starts checked, so one option is always
        /// selected; the final else covers Plain Text.
        /// </summary>
        private void Ok_Click(object sender, System.EventArgs e)
        {
            if (ExportAsWord.Checked)
                this.SaveFormat = SaveFormat.Doc;
            else if (ExportAsPdf.Checked)
                this.SaveFormat = SaveFormat.Pdf;
            else if (ExportAsHtml.Checked)
                this.SaveFormat = SaveFormat.Html;
            else if (ExportAsRtf.Checked)
                this.SaveFormat = SaveFormat.Rtf;
            else
                this.SaveFormat = SaveFormat.Text;

            // Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
            // caller, so no Close call is needed.
            this.DialogResult = DialogResult.OK;
        }

        private void Cancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            // Close ends the form with the Cancel result just set.
            this.Close();
        }

        #endregion

        #region HELP

        private void CustomReports_ExportFormatted_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // The help button and F1 both open the same CustomReports help topic.
            Utilities.ShowHelp("CustomReports");
        }

        private void CustomReports_ExportFormatted_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("CustomReports");
        }

        #endregion
    }
}
