using System;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    
    public partial class FormFire_Training_Modify : Form
    {
        //Controls and Components.
        private Button Cancel;
        private Button Ok;
        private TextBox txtDescription;
        private Label label2;
        private Label label1;
        private System.ComponentModel.IContainer components = null;
        private ComboBox ccboListOrder;

        /// <summary>
        ///  InitializeComponent Method
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormFire_Training_Modify));
            Cancel = new Button();
            Cancel.Click += new EventHandler(Cancel_Click);
            Ok = new Button();
            Ok.Click += new EventHandler(Ok_Click);
            txtDescription = new TextBox();
            label2 = new Label();
            label1 = new Label();
            ccboListOrder = new ComboBox();
            SuspendLayout();
            //
            //Cancel
            //
            Cancel.Anchor =  AnchorStyles.Bottom |  AnchorStyles.Right;
            Cancel.Location = new System.Drawing.Point(305, 82);
            Cancel.Name = "Cancel";
            Cancel.Size = new System.Drawing.Size(61, 27);
            Cancel.TabIndex = 5;
            Cancel.Text = "Cancel";
            Cancel.UseVisualStyleBackColor = true;
            //
            //Ok
            //
            Ok.Anchor =  AnchorStyles.Bottom |  AnchorStyles.Right;
            Ok.Location = new System.Drawing.Point(244,82);
            Ok.Name = "Ok";
            Ok.Size = new System.Drawing.Size(55, 27);
            Ok.TabIndex = 4;
            Ok.Text = "Ok";
            Ok.UseVisualStyleBackColor = true;
            //
            //txtDescription
            //
            txtDescription.Anchor =  AnchorStyles.Top |  AnchorStyles.Left |  AnchorStyles.Right;
            txtDescription.Location = new System.Drawing.Point(93, 13);
            txtDescription.Multiline = true;
            txtDescription.Name = "txtDescription";
            txtDescription.ScrollBars =  ScrollBars.Vertical;
            txtDescription.Size = new System.Drawing.Size(273, 39);
            txtDescription.TabIndex = 1;
            //
            //label2
            //
            label2.AutoSize = true;
            label2.Location = new System.Drawing.Point(12,61);
            label2.Name = "label2";
            label2.Size = new System.Drawing.Size(52, 13);
            label2.TabIndex = 2;
            label2.Text = "List Order";
            //
            //label1
            //
            label1.AutoSize = true;
            label1.Location = new System.Drawing.Point(11, 16);
            label1.Name = "label1";
            label1.Size = new System.Drawing.Size(60, 13);
            label1.TabIndex = 0;
            label1.Text = "Description";
            //
            //ccboListOrder
            //
            ccboListOrder.DropDownStyle =  ComboBoxStyle.DropDownList;
            ccboListOrder.FormattingEnabled = true;
            ccboListOrder.Location = new System.Drawing.Point(93, 58);
            ccboListOrder.Name = "ccboListOrder";
            ccboListOrder.Size = new System.Drawing.Size(50, 21);
            ccboListOrder.TabIndex = 3;
            //
            //FormFire_Training_Modify
            //
            AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            AutoScaleMode =  AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(378, 118);
            Controls.Add(ccboListOrder);
            Controls.Add(Cancel);
            Controls.Add(Ok);
            Controls.Add(txtDescription);
            Controls.Add(label2);
            Controls.Add(label1);
            HelpButton = true;
            Icon = Lifespan.Properties.Resources.LifespanHousing;
            MaximizeBox = false;
            MinimizeBox = false;
            MinimumSize = new System.Drawing.Size(319, 149);
            Name = "FormFire_Training_Modify";
            StartPosition =  FormStartPosition.CenterParent;
            Text = "Fire Training";
            Load += new EventHandler(FormFire_Training_Modify_Load);
            HelpButtonClicked += new System.ComponentModel.CancelEventHandler(Form_HelpButtonClicked);
            Shown += new EventHandler(Form_Shown);
            FormClosing += new FormClosingEventHandler(Form_Closing);
            HelpRequested += new HelpEventHandler(Form_HelpRequested);
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
