using System;
using System.Windows.Forms;

namespace Lifespan.Custom_Controls
{
    /// <summary>
    /// A date picker whose date may be left unset: its check box is cleared when there is no date.
    /// </summary>
    public class NullableDateTimePicker : DateTimePicker
    {
        public NullableDateTimePicker()
        {
            this.ShowCheckBox = true;
            this.Format = DateTimePickerFormat.Short;
        }

        public DateTime? NullableValue
        {
            get { return this.Checked ? (DateTime?)this.Value : null; }
            set
            {
                if (value.HasValue)
                {
                    this.Value = value.Value;
                    this.Checked = true;
                }
                else
                {
                    this.Checked = false;
                }
            }
        }
    }
}
