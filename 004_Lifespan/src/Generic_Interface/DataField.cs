/*
 * Holds one imported field's text with its column schema and validates it. It records whether the
 * field can be loaded, whether it was changed with a warning, and the messages that explain why.
 * The caller sets Schema and Data, then calls validate, which runs validateData and stores the
 * result in IsValid. validateData may also rewrite Data to a default, to null or to today's date,
 * and may set HasWarnings. Messages are appended to ErrorMessage, so validating the same field
 * again adds more text. The log viewer reads Data, IsValid and HasWarnings afterwards to colour
 * each cell.
 */
using System;
using System.Text;

namespace Lifespan.Generic_Interface
{

    public class DataField
    {
        private string data;
        /// <summary>
        /// Starts true, so a field that has never been validated counts as valid.
        /// </summary>
        private bool isValid = true;
        private bool hasWarnings;
        private StringBuilder errorMessage = new StringBuilder();

        /// <summary>
        /// Must be set before validate is called, because validateData reads it on every path.
        /// </summary>
        private ColumnSchema schema;

        public string Data
        {
            get
            {
                return data;
            }
            set
            {
                data = value;
            }
        }

        public bool IsValid
        {
            get
            {
                return isValid;
            }
            set
            {
                isValid = value;
            }
        }

        public bool HasWarnings
        {
            get
            {
                return hasWarnings;
            }
            set
            {
                hasWarnings = value;
            }
        }

        public StringBuilder ErrorMessage
        {
            get
            {
                return errorMessage;
            }
            set
            {
                errorMessage = value;
            }
        }

        public ColumnSchema Schema
        {
            get
            {
                return schema;
            }
            set
            {
                schema = value;
            }
        }

        /// <summary>
        /// The field may be changed as well as judged, so call this once per field after Data is
        /// loaded.
        /// </summary>
        public void validate()
        {
            isValid = validateData();
        }

        /// <summary>
        /// The checks run in a fixed order and the first rule that matches decides: length, then
        /// fixed values, then emptiness, then type conversion. Returns false for an error that
        /// keeps the row out of the import, and true for a value that is acceptable or was
        /// repaired.
        /// </summary>
        private bool validateData()
        {

            //Error (invalid field and row will not be loaded)
            if (data != null && data.Length > schema.MaxLength && schema.MaxLength > 0)
            {
                // A MaxLength of 0 or less turns this check off. For example, MaxLength 5 with
                // data "abcdef" (6 characters) fails here.
                errorMessage.Append("Exceeds maximum length of " + schema.MaxLength + " and cannot be imported.");
                return false;
            }

            //Warning if Data does not match one of the fixed values (field set to default value and row is loaded)
            if (schema.FixedValues.Count > 0 && !schema.FixedValues.Contains(data))
            {
                // Empty or null data that is not in the list also lands here, so in a fixed-value
                // column an empty value is handled by this rule and not by the empty-value rules
                // below. A database lookup column has no fallback, so a mismatch is an error.
                if (schema.IsDatabaseLookup)
                {
                    errorMessage.Append("Current value \"" + data + "\" is not equal to one of the mandatory database lookup values for this field.");
                    return (false);
                }
                else
                {
                    errorMessage.Append("Current value \"" + data + "\" is not equal to one of the fixed values, this field will default to \"" + schema.DefaultValue + "\" during an import.");
                    // The default put in here is returned as valid without being checked for
                    // length or data type.
                    data = schema.DefaultValue;
                    hasWarnings = true;
                    return true;
                }
            }
            //If data is empty
            if (String.IsNullOrEmpty(data) || data.Equals("null",StringComparison.CurrentCultureIgnoreCase))
            {
                // Reached for null, for "" and for the word null in any casing, such as "NULL".
                if (schema.Required)
                {
                    //Warning will set the date to the current date (field set to default value and row is loaded)
                    if (schema.DataType.FullName == "System.DateTime")
                    {
                        errorMessage.Append("This date field is required, and will default to today's date during an import.");
                        // Stores the date as text in the current culture's short date format,
                        // because Data always holds a string.
                        data = DateTime.Now.ToShortDateString();
                        hasWarnings = true;
                        return true;
                    }
                    else
                    {
                        errorMessage.Append("This field cannot be left empty.");
                        return false;
                    }
                }
                else
                {
                    // An optional empty value is always accepted: it becomes null where the column
                    // allows nulls, and the schema default otherwise.
                    if (schema.AllowsNullValues == true)
                    {
                        data = null;
                    }
                    else
                    {
                        data = schema.DefaultValue;
                    }
                    return true;
                }
            }
            else
            {
                try
                {
                    object x = data;
                    // The converted value is thrown away and Data keeps its original string. For
                    // example, with Int32 the text "42" passes, while "12a" throws and is handled
                    // in the catch.
                    x = Convert.ChangeType(x, schema.DataType); //will throw exception if it can't convert
                    return true;
                }
                catch
                {
                    //Error, not able to convert the object, field and row is invalid (will not be loaded)
                    errorMessage.Append("Not of data type \"" + schema.DataType + "\".");
                    return false;

                }
          }
        }

    }
}
