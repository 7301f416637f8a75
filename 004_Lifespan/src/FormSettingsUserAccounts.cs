/*
 * Edits the user accounts stored in the database through a list on the left and the chosen
 * account's details on the right. The constructor uses reflection to build one editor for each
 * public bool or short field of UserAccount and keeps a map from field to control. ShowAccount
 * copies an account into those editors, and Save copies them back through the same map before
 * inserting or updating. The list index and the accounts array index stay in step, because the
 * whole list is reloaded from the database after every save or delete. An account with Code 0 is a
 * new one that has not been inserted yet.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Manages [User Accounts]: the list of users on the left, the chosen user's name, a new
    /// password (left blank to keep the old one) and one box for each permission field of
    /// UserAccount (a tick for the on/off rights, a number for the others) on the right.
    /// </summary>
    public class FormSettingsUserAccounts : Form
    {
        private ListBox listUsers;
        private TextBox textUserName, textPassword;
        private FlowLayoutPanel panelPermissions;
        private Button buttonAdd, buttonDelete, buttonSave, buttonClose;
        /// <summary>
        /// Keyed by the reflected field, so both showing and saving reach the matching UserAccount
        /// field. The control type tells the field type: CheckBox for bool, NumericUpDown for
        /// short.
        /// </summary>
        private Dictionary<FieldInfo, Control> permissionBoxes = new Dictionary<FieldInfo, Control>();
        /// <summary>
        /// Starts empty so that the change handler and the duplicate-name check can run before the
        /// first load. After LoadAccounts, array index i matches list item i.
        /// </summary>
        private UserAccount[] accounts = new UserAccount[0];
        /// <summary>
        /// The account being edited. It is null when none is shown, or a new account with Code 0
        /// after Add. Save writes the editors into this object in place.
        /// </summary>
        private UserAccount current;
        private UserAccountDao dao = new UserAccountDao();

        public FormSettingsUserAccounts()
        {
            InitializeComponent();
            // Only public instance fields of type bool or short get a box. Fields of any other
            // type are skipped by the continue, so this form neither shows nor saves them.
            foreach (FieldInfo field in typeof(UserAccount).GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                Control box;
                if (field.FieldType == typeof(bool))
                {
                    box = new CheckBox { Text = field.Name, Width = 170 };
                }
                else if (field.FieldType == typeof(short))
                {
                    // The range of 0 to short.MaxValue keeps the decimal value castable back to
                    // short on save.
                    box = new NumericUpDown { Minimum = 0, Maximum = short.MaxValue, Width = 55 };
                    // The label is added before its box, so the flow panel shows the caption first
                    // and then the number. Check boxes carry their own caption.
                    Label label = new Label { Text = field.Name, Width = 112, TextAlign = System.Drawing.ContentAlignment.MiddleLeft };
                    panelPermissions.Controls.Add(label);
                }
                else continue;
                panelPermissions.Controls.Add(box);
                permissionBoxes[field] = box;
            }
            // With null, no name is sought, so the first account is selected, or the editors are
            // disabled when there are no accounts.
            LoadAccounts(null);
        }

        private void InitializeComponent()
        {
            listUsers = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false, Name = "listUsers" };
            buttonAdd = new Button { Text = "&Add", Name = "buttonAdd" };
            buttonDelete = new Button { Text = "&Delete", Name = "buttonDelete" };
            FlowLayoutPanel panelListButtons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 32 };
            panelListButtons.Controls.AddRange(new Control[] { buttonAdd, buttonDelete });
            Panel panelList = new Panel { Dock = DockStyle.Left, Width = 180 };
            panelList.Controls.Add(listUsers);
            panelList.Controls.Add(panelListButtons);

            textUserName = new TextBox { Dock = DockStyle.Fill, Name = "textUserName" };
            textPassword = new TextBox { Dock = DockStyle.Fill, Name = "textPassword", UseSystemPasswordChar = true };
            TableLayoutPanel tableUser = new TableLayoutPanel { Dock = DockStyle.Top, Height = 60, ColumnCount = 2, RowCount = 2 };
            tableUser.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            tableUser.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            tableUser.Controls.Add(new Label { Text = "User name:", AutoSize = true, Anchor = AnchorStyles.Left }, 0, 0);
            tableUser.Controls.Add(textUserName, 1, 0);
            tableUser.Controls.Add(new Label { Text = "New password:", AutoSize = true, Anchor = AnchorStyles.Left }, 0, 1);
            tableUser.Controls.Add(textPassword, 1, 1);

            panelPermissions = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, Name = "panelPermissions" };
            buttonSave = new Button { Text = "&Save", Name = "buttonSave" };
            buttonClose = new Button { Text = "&Close", Name = "buttonClose", DialogResult = DialogResult.Cancel };
            FlowLayoutPanel panelButtons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 34, FlowDirection = FlowDirection.RightToLeft };
            panelButtons.Controls.AddRange(new Control[] { buttonClose, buttonSave });

            listUsers.SelectedIndexChanged += listUsers_SelectedIndexChanged;
            buttonAdd.Click += buttonAdd_Click;
            buttonDelete.Click += buttonDelete_Click;
            buttonSave.Click += buttonSave_Click;

            Controls.Add(panelPermissions);
            Controls.Add(tableUser);
            Controls.Add(panelList);
            Controls.Add(panelButtons);
            CancelButton = buttonClose;
            ClientSize = new System.Drawing.Size(800, 560);
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "User Accounts";
            Name = "FormSettingsUserAccounts";
        }

        /// <summary>Reads the accounts again and selects the one named, or the first.</summary>
        private void LoadAccounts(string select)
        {
            // The server object is disposed as soon as the accounts are read; the form keeps only
            // the array.
            using (SQLServer server = Utilities.CreateSqlServer())
                accounts = dao.SelectUserAccounts(server);
            listUsers.Items.Clear();
            // A null name shows as empty text, so every account still has a list item at its array
            // index.
            foreach (UserAccount account in accounts) listUsers.Items.Add(account.UserName ?? string.Empty);
            // The match is against the list text. For example, "Bob" in [Ann, Bob] gives 1; a name
            // that is not found gives -1, which becomes 0 when there are accounts.
            int index = select == null ? -1 : listUsers.Items.IndexOf(select);
            if (index < 0 && accounts.Length > 0) index = 0;
            // Setting the index raises the change handler, which shows the account. The handler
            // ignores -1, so the empty case calls ShowAccount(null) itself.
            listUsers.SelectedIndex = index;
            if (index < 0) ShowAccount(null);
        }

        private void ShowAccount(UserAccount account)
        {
            current = account;
            textUserName.Text = account == null ? string.Empty : account.UserName;
            textPassword.Text = string.Empty;
            // One flag turns all editing on or off. Save can only be clicked while an account is
            // shown, so the save handler uses current without a null check.
            textUserName.Enabled = textPassword.Enabled = panelPermissions.Enabled = buttonSave.Enabled = account != null;
            // Delete needs a stored account. A new one from Add (Code 0) can only be saved or left
            // by selecting another.
            buttonDelete.Enabled = account != null && account.Code != 0;
            if (account == null) return;
            foreach (KeyValuePair<FieldInfo, Control> pair in permissionBoxes)
            {
                // The unboxing casts depend on the box type matching the field type, as the
                // constructor set them up.
                if (pair.Value is CheckBox) ((CheckBox)pair.Value).Checked = (bool)pair.Key.GetValue(account);
                else ((NumericUpDown)pair.Value).Value = (short)pair.Key.GetValue(account);
            }
        }

        private void listUsers_SelectedIndexChanged(object sender, EventArgs e)
        {
            // A -1 index, as from ClearSelected in Add, is ignored, so a new unsaved account stays
            // shown.
            if (listUsers.SelectedIndex >= 0) ShowAccount(accounts[listUsers.SelectedIndex]);
        }

        private void buttonAdd_Click(object sender, EventArgs e)
        {
            UserAccount account = new UserAccount();
            new UserAccountBusObj(account).SetDefaultUserPermissions();
            account.Active = true;
            // No stored account appears selected while the new one is edited, and the resulting -1
            // index is ignored by the change handler.
            listUsers.ClearSelected();
            ShowAccount(account);
            textUserName.Focus();
        }

        private void buttonSave_Click(object sender, EventArgs e)
        {
            // The name is trimmed, so "  Bob " is both checked and stored as "Bob".
            string userName = textUserName.Text.Trim();
            if (userName.Length == 0)
            {
                MessageBox.Show("Please enter the user name.", "User Accounts", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                textUserName.Focus();
                return;
            }
            foreach (UserAccount other in accounts)
            {
                // The check ignores case and skips the account's own Code. Renaming "bob" to "Bob"
                // is allowed, but a new account named "BOB" is refused when "Bob" exists.
                if (other.Code != current.Code && string.Equals(other.UserName, userName, StringComparison.OrdinalIgnoreCase))
                {
                    MessageBox.Show("There is already a user named " + userName + ".", "User Accounts", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
            }
            current.UserName = userName;
            // An empty password box keeps the stored password; otherwise the business object
            // encodes the text before it is stored.
            if (textPassword.Text.Length > 0) current.Password = new UserAccountBusObj(current).encode(textPassword.Text);
            foreach (KeyValuePair<FieldInfo, Control> pair in permissionBoxes)
            {
                if (pair.Value is CheckBox) pair.Key.SetValue(current, ((CheckBox)pair.Value).Checked);
                else pair.Key.SetValue(current, (short)((NumericUpDown)pair.Value).Value);
            }
            try
            {
                using (SQLServer server = Utilities.CreateSqlServer())
                {
                    // Code 0 marks an account that was never inserted; any other code is updated.
                    if (current.Code == 0) dao.InsertUserAccount(current, server);
                    else dao.UpdateUserAccount(current, server);
                }
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to save the user account.", ex);
                // On failure the method returns without reloading, so the editors keep what was
                // typed.
                return;
            }
            // Reloading reselects the saved account by its trimmed name, so a newly inserted
            // account appears selected with its database values.
            LoadAccounts(userName);
        }

        private void buttonDelete_Click(object sender, EventArgs e)
        {
            if (current == null || current.Code == 0) return;
            // The codes are compared with the logged-in user, so the account in use cannot be
            // removed.
            if (SystemSettings.CurrentUser != null && current.Code == SystemSettings.CurrentUser.Code)
            {
                MessageBox.Show("You cannot delete the account you are logged in with.", "User Accounts", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            if (MessageBox.Show("Delete the user " + current.UserName + "?", "User Accounts", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;
            using (SQLServer server = Utilities.CreateSqlServer())
                dao.DeleteUserAccount(current.Code, server);
            // After a delete, the first remaining account is selected.
            LoadAccounts(null);
        }
    }
}
