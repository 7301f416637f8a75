namespace Lifespan
{
    /// <summary>The plainest labelled layout of the forms whose layout is written in code.</summary>
    internal static class LabelledLayout
    {
        /// <summary>Adds each field to the page, a field that follows a text under a label of that text (kept together when the page wraps).</summary>
        public static void Add(System.Windows.Forms.FlowLayoutPanel flow, params object[] items)
        {
            System.Windows.Forms.FlowLayoutPanel pair = null;
            foreach (object o in items)
            {
                if (o is System.Windows.Forms.ComboBox) ((System.Windows.Forms.ComboBox)o).Width = 240;
                if (o is string)
                {
                    pair = new System.Windows.Forms.FlowLayoutPanel { FlowDirection = System.Windows.Forms.FlowDirection.TopDown, WrapContents = false, AutoSize = true };
                    pair.Controls.Add(new System.Windows.Forms.Label { Text = (string)o, AutoSize = true });
                    flow.Controls.Add(pair);
                }
                else
                {
                    (pair ?? flow).Controls.Add((System.Windows.Forms.Control)o);
                    pair = null;
                }
            }
        }

        /// <summary>Gives the owner's fields (labels, text boxes and check boxes named as their columns) the owner's menu, so a
        /// menu item reads the field it was opened on.</summary>
        public static void FieldsMenu(System.Windows.Forms.Control owner, System.Windows.Forms.ContextMenuStrip menu)
        {
            foreach (System.Reflection.FieldInfo fi in owner.GetType().GetFields(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic))
                if ((fi.GetValue(owner) is System.Windows.Forms.Label || fi.GetValue(owner) is System.Windows.Forms.TextBox || fi.GetValue(owner) is System.Windows.Forms.CheckBox) && char.IsUpper(fi.Name[0]))
                {
                    ((System.Windows.Forms.Control)fi.GetValue(owner)).ContextMenu = null;  // Mono's text boxes carry an edit menu of their own, which would show instead
                    ((System.Windows.Forms.Control)fi.GetValue(owner)).ContextMenuStrip = menu;
                }
        }

        /// <summary>A row that keeps its labelled fields side by side.</summary>
        public static System.Windows.Forms.FlowLayoutPanel Row(params object[] items)
        {
            System.Windows.Forms.FlowLayoutPanel row = new System.Windows.Forms.FlowLayoutPanel { WrapContents = false, AutoSize = true };
            Add(row, items);
            return row;
        }
    }
}
