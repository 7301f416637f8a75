using System.Windows.Forms;
using dotnetCHARTING.WinForms;

namespace Lifespan
{
    /// <summary>A window showing one chart, set up by the caller through its chart field.</summary>
    public class FormViewChart : Form
    {
        public Chart chart;

        public FormViewChart()
        {
            this.chart = new Chart();
            this.chart.Dock = DockStyle.Fill;
            this.ClientSize = new System.Drawing.Size(800, 560);
            this.Controls.Add(this.chart);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Chart";
        }
    }
}
