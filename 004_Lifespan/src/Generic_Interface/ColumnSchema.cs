/*
 * Describes one column of an import or export row layout: its name, .NET type, maximum length,
 * whether nulls are allowed, whether it is required, a default value, and a list of fixed values.
 * Every setting can be changed after construction. IsDatabaseLookup flags a column whose default
 * value is exactly "Database Lookup".
 */
using System;
using System.Collections;

namespace Lifespan.Generic_Interface
{
    public class ColumnSchema
    {
        string name;
		Type dataType;
        int maxLength;
        bool allowsNullValues;
        bool required;
        string defaultValue;
        /// <summary>
        /// This starts as an empty list, so callers can add to it without creating one first.
        /// </summary>
        ArrayList fixedValues = new ArrayList();

        /// <summary>
        /// The argument order differs from the field order: the default value comes before the
        /// required flag.
        /// </summary>
        public ColumnSchema(string nameIn, Type typeIn, int maxLengthIn, bool allowsNullValuesIn, string defaultValueIn, bool requiredIn)
        {
            name = nameIn;
            dataType = typeIn;
			maxLength = maxLengthIn;
            allowsNullValues = allowsNullValuesIn;
            defaultValue = defaultValueIn;
            required = requiredIn;
        }

        public string Name
        {
            get { return name; }
            set { name = value; }
        }
        public Type DataType
        {
            get { return dataType; }
            set { dataType = value; }
        }
        public int MaxLength
        {
            get { return maxLength; }
            set { maxLength = value; }
        }
        public bool AllowsNullValues
        {
            get { return allowsNullValues; }
            set { allowsNullValues = value; }
        }
        public bool Required
        {
            get { return required; }
            set { required = value; }
        }
        public string DefaultValue
        {
            get { return defaultValue; }
            set { defaultValue = value; }
        }
        public ArrayList FixedValues
        {
            get { return fixedValues; }
            set { fixedValues = value; }
        }
        /// <summary>
        /// A null or empty default gives false. Otherwise the comparison is ordinal and
        /// case-sensitive, so "database lookup" also gives false.
        /// </summary>
        public bool IsDatabaseLookup
        {
            get
            {
                if (string.IsNullOrEmpty(this.DefaultValue))
                {
                    return false;
                }
                else
                {
                    return string.Equals(this.DefaultValue, "Database Lookup");
                }
            }
        }
    }
}
