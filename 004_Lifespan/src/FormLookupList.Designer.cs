using System.Windows.Forms;

namespace Lifespan
{
    partial class FormLookupList
    {
        private System.ComponentModel.IContainer components = null;
        protected Label labelGroup;
        protected ComboBox comboGroup;
        protected ListBox listItems;
        protected TextBox textName;
        protected Button buttonNew;
        protected Button buttonSave;
        protected Button buttonDelete;
        protected Button buttonClose;
        protected FlowLayoutPanel panelButtons;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            labelGroup = new Label();
            comboGroup = new ComboBox();
            listItems = new ListBox();
            textName = new TextBox();
            buttonNew = new Button();
            buttonSave = new Button();
            buttonDelete = new Button();
            buttonClose = new Button();
            panelButtons = new FlowLayoutPanel();
            SuspendLayout();
            labelGroup.Dock = DockStyle.Top;
            labelGroup.Name = "labelGroup";
            labelGroup.Text = "Group:";
            comboGroup.Dock = DockStyle.Top;
            comboGroup.DropDownStyle = ComboBoxStyle.DropDownList;
            comboGroup.Name = "comboGroup";
            comboGroup.SelectedIndexChanged += comboGroup_SelectedIndexChanged;
            listItems.Dock = DockStyle.Fill;
            listItems.IntegralHeight = false;
            listItems.Name = "listItems";
            listItems.SelectedIndexChanged += listItems_SelectedIndexChanged;
            listItems.DoubleClick += listItems_DoubleClick;
            textName.Dock = DockStyle.Bottom;
            textName.Name = "textName";
            buttonNew.Name = "buttonNew";
            buttonNew.Text = "&New";
            buttonNew.Click += buttonNew_Click;
            buttonSave.Name = "buttonSave";
            buttonSave.Text = "&Save";
            buttonSave.Click += buttonSave_Click;
            buttonDelete.Name = "buttonDelete";
            buttonDelete.Text = "&Delete";
            buttonDelete.Click += buttonDelete_Click;
            buttonClose.Name = "buttonClose";
            buttonClose.Text = "&Close";
            buttonClose.Click += buttonClose_Click;
            panelButtons.Dock = DockStyle.Bottom;
            panelButtons.Height = 34;
            panelButtons.Controls.AddRange(new Control[] { buttonNew, buttonSave, buttonDelete, buttonClose });
            Controls.Add(listItems);
            Controls.Add(textName);
            Controls.Add(panelButtons);
            Controls.Add(comboGroup);
            Controls.Add(labelGroup);
            ClientSize = new System.Drawing.Size(380, 420);
            MinimizeBox = false;
            MaximizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Name = "FormLookupList";
            Load += FormLookupList_Load;
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
