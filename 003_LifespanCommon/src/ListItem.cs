/*
 * Pairs a display text with a value. ToString returns the text, so a control that lists objects by
 * their ToString shows it. Clone copies both strings into a new item.
 */
using System;

namespace Lifespan.Common
{
    public class ListItem : ICloneable
    {
        #region "Text"
        private string _Text;
        #endregion

        #region "Value"
        private string _Value;
        #endregion

        #region "Constructor"
        public ListItem(string text, string value)
        {
            Text = text;
            Value = value;
        }
        #endregion

        #region "Properties"
        public string Text
        {
            get
            {
                return _Text;
            }
            set
            {
                _Text = value;
            }
        }

        public string Value
        {
            get
            {
                return _Value;
            }
            set
            {
                _Value = value;
            }
        }
        #endregion

        #region "Methods"
        public override string ToString()
        {
            return Text;
        }

        public object Clone()
        {
            // Strings can't be changed in place, so the copy stays independent of the original
            // even though it shares the same strings.
            return new ListItem(_Text, _Value);
        }
        #endregion
    }
}
