using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// An item of a ComboBox that carries the row it was made from: the list shows Text,
    /// DataObject holds the row's values (codes) by column position.
    /// </summary>
    public class ComboObjects
    {
        public string Text;
        public object[] DataObject;

        public ComboObjects(string text, object[] dataObject)
        {
            this.Text = text;
            this.DataObject = dataObject;
        }

        public override string ToString()
        {
            return this.Text;
        }
    }
}
