/*
 * Holds one row of a data file as a list of DataField objects and checks it against a RowSchema.
 * The caller sets fileSchema before calling validateRow, which sets IsValid and adds to
 * ErrorMessage when the field count differs from the schema's column count. The text of the last
 * field decides whether the row is appended, updated or deleted. Fields can be read back as a
 * string array or looked up by their schema column name.
 */
using System;
using System.Collections;
using System.Text;

namespace Lifespan.Generic_Interface
{
    /// <summary>
    /// Summary description for DataFileRow.
    /// </summary>
    public class DataFileRow
    {
        public enum DatabaseAction
        {
            Append = 0,
            Update = 1,
            Delete = 2
        }
        #region Private Variables

        private ArrayList dataFields = new ArrayList();
        private StringBuilder errorMessage = new StringBuilder();
        public StringBuilder ValidationMessages = new StringBuilder();

        public RowSchema fileSchema = null;

        public bool IsValid;

        #endregion


        #region Public Properties
        public DataFileRow() { }

        public ArrayList DataFields
        {
            get { return this.dataFields; }
            set { this.dataFields = value; }
        }
        public StringBuilder ErrorMessage
        {
            get { return errorMessage; }
            set { errorMessage = value; }
        }


        /// <summary>
        /// True when every field's Data is null or empty, and also when the row has no fields at
        /// all.
        /// </summary>
        public bool IsEmpty
        {
            get
            {
                bool IsEmpty = true;

                foreach (DataField DF in this.dataFields)
                {
                    if (!String.IsNullOrEmpty(DF.Data))
                        IsEmpty = false;
                }
                return IsEmpty;
            }
        }
        public DatabaseAction Action
        {
            get
            {
                DatabaseAction dba = DatabaseAction.Append;
                // The last field is matched case-insensitively, so "Update" gives Update and
                // "DELETE" gives Delete, while any other text gives Append. With no fields, the
                // index is -1 and the list throws.
                DataField LastField = (DataField)this.DataFields[this.DataFields.Count - 1];
                switch (LastField.Data.ToLower())
                {
                    case "update":
                        dba = DatabaseAction.Update;
                        break;
                    case "delete":
                        dba = DatabaseAction.Delete;
                        break;
                    default:
                        dba = DatabaseAction.Append;
                        break;
                }
                return dba;
            }
        }
        #endregion
        #region Public Methods
        public void validateRow()
        {
            // fileSchema must be set before this call. IsValid stays false until validateRow runs.
            this.IsValid = (fileSchema.columnSchemas.Count == this.dataFields.Count);
            if (IsValid == false)
            {
                
                // Repeated failed calls append this text again with no separator.
                this.errorMessage.Append("Row does not have the right number of fields.");
            }
        }
        public String[] extractDataIntoStringArray()
        {
            String[] stringArray = new String[this.DataFields.Count];
            int i = 0;
            // Values keep the order of DataFields, and a field whose Data is null stays null in
            // the array.
            foreach(DataField dataField in this.DataFields){
                stringArray[i] = dataField.Data;
                i++;
            }
           

            return stringArray;
        }

        public DataField GetDataField(string ColumnName)
        {
            // Returns the first field whose schema Name equals ColumnName by case-sensitive
            // ordinal comparison, and throws when no field matches.
            foreach (DataField df in DataFields)
            {
                if (String.Equals(df.Schema.Name, ColumnName))
                    return df;
            }
            throw new Exception("DataField with Column Name '" + ColumnName + "' was not found in DataFields list.");
        }

        #endregion
    }
}
