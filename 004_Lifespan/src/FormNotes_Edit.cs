/*
 * Loads a property's notes and surveyor's notes through NotesDao and writes both back when OK is
 * clicked. LoadFormData must run before the form is shown, since it sets the PropertyCode that the
 * save uses. A successful save raises UpdateParentControl with the property code and closes with
 * OK; a failed save shows the error and leaves the dialog open with the text intact.
 */
using System;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    /// <summary>
    /// Edits the property notes and the surveyor's notes of one property.
    /// </summary>
    public class FormNotes_Edit : Form
    {
        public delegate void UpdateHandler(int PropertyCode);
        public event UpdateHandler UpdateParentControl;

        private int PropertyCode;
        private TextBox PropertyNotes;
        private TextBox Comments;
        private Button buttonOk;
        private Button buttonCancel;

        public FormNotes_Edit()
        {
            InitializeComponent();
        }

        public void LoadFormData(int PropertyCode)
        {
            this.PropertyCode = PropertyCode;
            // Each load and each save opens its own connection and disposes it in finally.
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                NotesDao dao = new NotesDao();
                PropertyNotes.Text = dao.SelectPropertyNotes(PropertyCode, server);
                Comments.Text = dao.SelectSurveyorsNotes(PropertyCode, server);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to load the notes.", ex);
            }
            finally
            {
                server.Dispose();
            }
        }

        private void buttonOk_Click(object sender, EventArgs e)
        {
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                new NotesDao().UpdateNotes(PropertyCode, PropertyNotes.Text, Comments.Text, server);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to save the notes.", ex);
                // The finally block still disposes the connection; the return skips the
                // notification and keeps the form open.
                return;
            }
            finally
            {
                server.Dispose();
            }
            // Subscribers hear only about saves that succeeded.
            if (UpdateParentControl != null) UpdateParentControl(PropertyCode);
            DialogResult = DialogResult.OK;
            Close();
        }

        private void InitializeComponent()
        {
            TableLayoutPanel table = new TableLayoutPanel();
            FlowLayoutPanel buttons = new FlowLayoutPanel();
            PropertyNotes = new TextBox();
            Comments = new TextBox();
            buttonOk = new Button();
            buttonCancel = new Button();

            table.Dock = DockStyle.Fill;
            table.ColumnCount = 1;
            table.RowCount = 5;
            table.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            table.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
            table.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            table.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
            table.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            table.Controls.Add(new Label { Text = "Property Notes", AutoSize = true }, 0, 0);
            table.Controls.Add(PropertyNotes, 0, 1);
            table.Controls.Add(new Label { Text = "Surveyor Notes", AutoSize = true }, 0, 2);
            table.Controls.Add(Comments, 0, 3);
            table.Controls.Add(buttons, 0, 4);

            PropertyNotes.Name = "PropertyNotes";
            Comments.Name = "Comments";
            foreach (TextBox box in new TextBox[] { PropertyNotes, Comments })
            {
                box.Multiline = true;
                box.AcceptsReturn = true;
                box.ScrollBars = ScrollBars.Vertical;
                box.Dock = DockStyle.Fill;
            }

            buttons.FlowDirection = FlowDirection.RightToLeft;
            buttons.Dock = DockStyle.Fill;
            buttons.AutoSize = true;
            buttonCancel.Text = "Cancel";
            buttonCancel.DialogResult = DialogResult.Cancel;
            buttonOk.Text = "OK";
            buttonOk.Click += new EventHandler(buttonOk_Click);
            buttons.Controls.Add(buttonCancel);
            buttons.Controls.Add(buttonOk);

            AcceptButton = buttonOk;
            CancelButton = buttonCancel;
            ClientSize = new System.Drawing.Size(500, 420);
            Controls.Add(table);
            FormBorderStyle = FormBorderStyle.SizableToolWindow;
            StartPosition = FormStartPosition.Manual;
            Text = "Edit Notes";
        }
    }
}
