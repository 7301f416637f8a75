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

        /// <summary>A row that keeps its labelled fields side by side.</summary>
        public static System.Windows.Forms.FlowLayoutPanel Row(params object[] items)
        {
            System.Windows.Forms.FlowLayoutPanel row = new System.Windows.Forms.FlowLayoutPanel { WrapContents = false, AutoSize = true };
            Add(row, items);
            return row;
        }
    }
}
