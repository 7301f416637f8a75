/*
 * Lets the user pick a component, listed by its full type / collection / component path, and edit
 * its materials. The list shows each material with its action. A new or chosen material opens the
 * nested Details dialog, which edits the header and two rate blocks (Repair and Replace). Saving
 * the dialog writes the header first, so the rate rows can carry its code. It then writes only the
 * rate blocks that the chosen action covers. Delete removes a material's rate rows and then its
 * header.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The component rates: for each component (rates item) its materials (rates headers), and
    /// for each material the repair and/or replace rate (rates data: description, unit, cost,
    /// life). New and edited materials open the details dialog below.
    /// </summary>
    public class FormRatesHeadersDetails : FormLookupList
    {
        /// <summary>
        /// The first entry is the default action for a new material; SaveFields compares against
        /// the other two entries by their exact text.
        /// </summary>
        private static readonly string[] ActionTypes = { "Repair and Replace", "Repair Only", "Replace Only" };

        public FormRatesHeadersDetails()
        {
            Text = "Component Rates";
            // Materials are named and edited in the Details dialog that OpenItem opens, so the
            // single name box is hidden and the save button reads Edit.
            textName.Visible = false;
            buttonSave.Text = "&Edit";
        }

        protected override IList GetGroups()
        {
            ArrayList groups = new ArrayList();
            RatesGroupDao groupDao = new RatesGroupDao();
            RatesItemDao itemDao = new RatesItemDao();
            // Every component of every collection of every type becomes one group, stored as {
            // "typeA / groupB / itemC" label, RatesItem }. GetGroupText reads slot 0 and the other
            // overrides read slot 1.
            foreach (RatesType type in new RatesTypeDao().SelectMultipleRatesType())
                foreach (RatesGroup group in groupDao.SelectMultipleRatesGroup(type.RatesTypeCode))
                    foreach (RatesItem item in itemDao.SelectMultipleRatesItem(group.RatesGroupCode))
                        groups.Add(new object[] { type.Type + " / " + group.Group + " / " + item.Item, item });
            return groups;
        }

        protected override string GetGroupText(object group)
        {
            return (string)((object[])group)[0];
        }

        protected override IList GetItems(object group)
        {
            ArrayList headers = new ArrayList();
            // With no component selected the list is empty rather than queried.
            if (group == null)
                return headers;
            // Headers are read straight from the table, ordered by material. Each row is mapped to
            // a RatesHeader by TransferObjectRows.FromRow.
            DataTable table = Utilities.CreateSqlServer().GetDataTable(
                "select * from [Lookup - Rates Header] where [RatesItemCode] = @item order by [Material]",
                new SqlParameter("@item", ((RatesItem)((object[])group)[1]).RatesItemCode));
            foreach (DataRow row in table.Rows)
                headers.Add(TransferObjectRows.FromRow<RatesHeader>(row));
            return headers;
        }

        protected override string GetText(object item)
        {
            RatesHeader header = (RatesHeader)item;
            return header.Material + " (" + header.ActionType + ")";
        }

        protected override bool OpenItem(object group, object item)
        {
            // Nothing opens without a selected component.
            if (group == null)
                return true;
            RatesItem ratesItem = (RatesItem)((object[])group)[1];
            RatesHeader header = item == null ? new RatesHeader() : (RatesHeader)item;
            // A new header is tied to the selected component and its collection, and starts as the
            // first action, "Repair and Replace".
            if (item == null)
            {
                header.RatesItemCode = ratesItem.RatesItemCode;
                header.RatesGroupCode = ratesItem.RatesGroupCode;
                header.ActionType = ActionTypes[0];
            }
            // The result is true whether the dialog was saved or cancelled.
            new Details(header).ShowDialog();
            return true;
        }

        protected override void DeleteItem(object group, object item)
        {
            SQLServer server = Utilities.CreateSqlServer();
            SqlParameter code = new SqlParameter("@code", ((RatesHeader)item).RatesHeaderCode);
            // The rate rows, which point at the header through RatesHeaderCode, are removed before
            // the header. This way no rate row is left naming a deleted header.
            server.Execute("delete from [Lookup - Rates Data] where [RatesHeaderCode] = @code", code);
            server.Execute("delete from [Lookup - Rates Header] where [RatesHeaderCode] = @code", new SqlParameter("@code", ((RatesHeader)item).RatesHeaderCode));
        }

        /// <summary>One material with its repair and replace rates.</summary>
        private class Details : FormSettingsFields
        {
            /// <summary>
            /// A RatesHeaderCode of 0 marks a header not yet saved. SaveFields replaces this
            /// reference with the re-read row after creating it.
            /// </summary>
            private RatesHeader header;
            private TextBox material;
            private ComboBox actionType;
            private RateBoxes repair, replace;

            /// <summary>
            /// The controls for one action's rate, plus the row they were loaded from. Data stays
            /// null when no row exists yet, and SaveRate then creates one instead of updating.
            /// </summary>
            private class RateBoxes
            {
                public RatesData Data;
                public TextBox Description, Uom;
                public NumericUpDown Cost, Life, CyclicalCost, CyclicalFrequency;
                public CheckBox Cyclical;
                public CheckedListBox DecentHomes;
            }

            public Details(RatesHeader headerIn)
            {
                header = headerIn;
                Text = header.RatesHeaderCode == 0 ? "New Material" : "Edit Material";
                material = AddField("Material:", header.Material);
                actionType = new ComboBox();
                actionType.DropDownStyle = ComboBoxStyle.DropDownList;
                actionType.Items.AddRange(ActionTypes);
                actionType.SelectedItem = header.ActionType;
                // A stored action that is not one of the three choices leaves no selection, so the
                // first choice is used.
                if (actionType.SelectedIndex < 0)
                    actionType.SelectedIndex = 0;
                AddField("Action:", actionType);
                // Both blocks are always built, whatever the action. SaveFields decides which of
                // them to write.
                repair = AddRate("Repair");
                replace = AddRate("Replace");
            }

            private RateBoxes AddRate(string action)
            {
                RateBoxes boxes = new RateBoxes();
                // Only a saved header can have rate rows, so a new material skips the lookup and
                // shows empty defaults.
                if (header.RatesHeaderCode != 0)
                    boxes.Data = new RatesDao().SelectRatesData(header.RatesHeaderCode, action, Utilities.CreateSqlServer());
                RatesData data = boxes.Data ?? new RatesData();
                boxes.Description = AddField(action + " description:", data.Description);
                boxes.Uom = AddField(action + " unit:", data.UOM);
                boxes.Cost = new NumericUpDown();
                boxes.Cost.DecimalPlaces = 2;
                boxes.Cost.Maximum = 10000000;
                // NumericUpDown.Value rejects figures below Minimum (0 by default), so a negative
                // stored cost shows as 0.
                boxes.Cost.Value = (decimal)Math.Max(0, data.Cost);
                AddField(action + " cost:", boxes.Cost);
                boxes.Life = new NumericUpDown();
                boxes.Life.Maximum = 200;
                boxes.Life.Value = Math.Max((short)0, data.Life);
                AddField(action + " life (years):", boxes.Life);
                boxes.Cyclical = new CheckBox();
                boxes.Cyclical.Text = "Requires cyclical maintenance";
                boxes.Cyclical.Checked = data.RequiresCyclicalMaintenance;
                AddField(action + " cyclical:", boxes.Cyclical);
                boxes.CyclicalCost = new NumericUpDown();
                boxes.CyclicalCost.DecimalPlaces = 2;
                boxes.CyclicalCost.Maximum = 10000000;
                boxes.CyclicalCost.Value = (decimal)Math.Max(0, data.CyclicalCost);
                AddField(action + " cyclical cost:", boxes.CyclicalCost);
                boxes.CyclicalFrequency = new NumericUpDown();
                boxes.CyclicalFrequency.Maximum = 1000;
                boxes.CyclicalFrequency.Value = Math.Max(0, data.CyclicalFrequency);
                AddField(action + " cyclical frequency:", boxes.CyclicalFrequency);
                // The Decent Homes state of repair components this work renews (DH2Key1..11, DH2Other1..3).
                boxes.DecentHomes = new CheckedListBox();
                boxes.DecentHomes.CheckOnClick = true;
                boxes.DecentHomes.Height = 80;
                // Each DH2 attribute name matches a public bool field of RatesData with the same
                // name. Reflection reads that field to set the item's initial tick, and ListItem
                // keeps the name for SaveRate.
                foreach (DataRow row in Utilities.CreateSqlServer().GetDataTable("select [AttributeFieldName], [Attribute] from [Decent Homes 2 - Costs] where [AttributeFieldName] like 'DH2%' order by [MenuOrder1], [MenuOrder2]").Rows)
                {
                    string field = row["AttributeFieldName"].ToString();
                    boxes.DecentHomes.Items.Add(new ListItem(row["Attribute"].ToString(), field), (bool)typeof(RatesData).GetField(field).GetValue(data));
                }
                AddField(action + " Decent Homes components:", boxes.DecentHomes);
                return boxes;
            }

            protected override bool SaveFields()
            {
                // Required checks the material box; when it fails, nothing is written and false is
                // returned.
                if (!Required(material, "material"))
                    return false;
                SQLServer server = Utilities.CreateSqlServer();
                RatesDao dao = new RatesDao();
                header.Material = material.Text.Trim();
                header.ActionType = (string)actionType.SelectedItem;
                if (header.RatesHeaderCode == 0)
                {
                    // A new header is read back by component and material so that header carries
                    // the code the database gave it. SaveRate copies that code into each rate row.
                    dao.CreateRatesHeader(header, server);
                    header = dao.SelectRatesHeader(header.RatesItemCode, header.Material, server);
                }
                else
                    dao.UpdateRatesHeader(header, server);
                // "Replace Only" writes just the Replace block, "Repair Only" just the Repair
                // block, and "Repair and Replace" writes both. A block left out keeps any row it
                // already had.
                if (header.ActionType != "Replace Only")
                    SaveRate(dao, server, repair, "Repair");
                if (header.ActionType != "Repair Only")
                    SaveRate(dao, server, replace, "Replace");
                return true;
            }

            /// <summary>
            /// The figure the box shows: Mono's NumericUpDown leaves an entry of one key (a cyclical
            /// frequency of 1) out of Value, which keeps the figure it had.
            /// </summary>
            private static decimal Shown(NumericUpDown box)
            {
                decimal shown;
                // The typed text is clamped to the box's range, so typing "250" in a life box with
                // a maximum of 200 saves 200. Text that does not parse falls back to Value.
                return decimal.TryParse(box.Text, out shown) ? Math.Max(box.Minimum, Math.Min(box.Maximum, shown)) : box.Value;
            }

            private void SaveRate(RatesDao dao, SQLServer server, RateBoxes boxes, string action)
            {
                // An existing row is edited in place; otherwise a new row starts from defaults.
                RatesData data = boxes.Data ?? new RatesData();
                data.RatesHeaderCode = header.RatesHeaderCode;
                data.ActionType = action;
                data.Description = boxes.Description.Text;
                data.UOM = boxes.Uom.Text;
                data.Cost = (double)Shown(boxes.Cost);
                // The casts drop any fraction, so a typed life of "12.7" is saved as 12.
                data.Life = (short)Shown(boxes.Life);
                data.RequiresCyclicalMaintenance = boxes.Cyclical.Checked;
                data.CyclicalCost = (double)Shown(boxes.CyclicalCost);
                data.CyclicalFrequency = (int)Shown(boxes.CyclicalFrequency);
                for (int i = 0; i < boxes.DecentHomes.Items.Count; i++)
                    typeof(RatesData).GetField(((ListItem)boxes.DecentHomes.Items[i]).Value).SetValue(data, boxes.DecentHomes.GetItemChecked(i));
                if (boxes.Data == null)
                {
                    // A new row takes the entered cost and life as its originals as well. An
                    // update leaves the stored originals as they were.
                    data.OriginalCost = data.Cost;
                    data.OriginalLife = data.Life;
                    dao.CreateRatesData(data, server);
                }
                else
                    dao.UpdateRatesData(data, server);
            }
        }
    }
}
