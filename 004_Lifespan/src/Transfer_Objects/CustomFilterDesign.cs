/*
 * Describes a saved filter and turns a CustomFilterContainer into XML text and back through the
 * serialize and deserialize helpers of Utilities. Neither conversion method reads or sets this
 * object's fields.
 */
using System;
using Lifespan.Core;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// A saved filter: its name, the user it belongs to (empty for everyone) and the filter
    /// itself as XML.
    /// </summary>
    public class CustomFilterDesign : ICloneable
    {
        public int CustomFilterCode;
        public string Name;
        public string UserName;
        public string FilterDesignXml;

        public CustomFilterDesign()
        {
        }

        public CustomFilterDesign(CustomFilterDesign o)
        {
            this.CustomFilterCode = o.CustomFilterCode;
            this.Name = o.Name;
            this.UserName = o.UserName;
            this.FilterDesignXml = o.FilterDesignXml;
        }

        public object Clone()
        {
            return new CustomFilterDesign(this);
        }

        public string SerialiseCustomFilterContainer(CustomFilterContainer container)
        {
            // Trailing NUL characters, which XML does not allow, are cut from the serialized text
            // so the stored string ends at its last real character.
            return Utilities.SerializeObject<CustomFilterContainer>(container).TrimEnd('\0');
        }

        public CustomFilterContainer DeserialiseCustomFilterContainer(string xml)
        {
            // The same NUL trimming is done before parsing. xml must not be null, since TrimEnd is
            // called on it.
            return Utilities.DeserializeObject<CustomFilterContainer>(xml.TrimEnd('\0'));
        }
    }
}
