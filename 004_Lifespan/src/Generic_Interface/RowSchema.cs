/*
 * Turns an embedded XML description of an import file's layout into a list of ColumnSchema
 * objects, one for each column element. getXmlSchema uses the SurveyComponent to pick one of nine
 * resource-stream properties, loads that XML into a DataSet and rebuilds columnSchemas from the
 * inferred column table. A column's allowed values come either from the rows of a database lookup
 * query or from value elements nested under the column. The component constructor does this at
 * once, while the parameterless one leaves columnSchemas empty until getXmlSchema is called.
 */
namespace Lifespan.Generic_Interface
{
    using Lifespan.Common;
    using Lifespan.Core;
    using System;
    using System.Collections;
    using System.Data;
    using System.IO;
    using System.Reflection;
    using SurveyComponent = Lifespan.Core.Utilities.SurveyComponent;

    public class RowSchema
    {
        /// <summary>
        /// Holds ColumnSchema instances in the order their column rows appear in the XML.
        /// getXmlSchema clears and refills this same list, so anyone holding a reference sees its
        /// contents replaced rather than getting a new list.
        /// </summary>
        public ArrayList columnSchemas = new ArrayList();

        public RowSchema()
        {
        }

        /// <summary>
        /// Loads the schema straight away, so any exception from getXmlSchema comes out of the
        /// constructor: a missing resource, an unknown component or a failed lookup query.
        /// </summary>
        public RowSchema(SurveyComponent component)
        {
            this.getXmlSchema(component);
        }

        /// <summary>
        /// Searches the manifest resources of the assembly that called this getter; when
        /// getXmlSchema is the caller, that is the assembly holding RowSchema. Matching is by
        /// suffix only, so any namespace or folder prefix on the resource name is ignored. The loop
        /// has no break, so if several names end with the suffix, the last one in the list is
        /// returned.
        /// </summary>
        public Stream AddressRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("AddressFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                // A null here means no resource name matched, and the getter throws instead of
                // returning null, so ReadXml never receives a missing stream.
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing Address Import Schema");
                }
                // Each access opens a new stream, and the caller is left to dispose of it.
                return manifestResourceStream;
            }
        }

        /// <summary>
        /// Same search as AddressRowSchema, using the ApplianceFileSchema.xml suffix; getXmlSchema
        /// uses it for SurveyComponent.ApplianceServicing.
        /// </summary>
        public Stream ApplianceRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("ApplianceFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing Appliance Import Schema");
                }
                return manifestResourceStream;
            }
        }

        public Stream AsbestosRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("AsbestosFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing Asbestos Import Schema");
                }
                return manifestResourceStream;
            }
        }

        /// <summary>
        /// Serves SurveyComponent.DecentHomes. A resource is found only if its name ends exactly
        /// with DecentHomesFileSchema.xml, including case.
        /// </summary>
        public Stream DecentHomesRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("DecentHomesFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing Decent Homes Import Schema");
                }
                return manifestResourceStream;
            }
        }

        /// <summary>
        /// EndsWith(string) compares case-sensitively, so a resource whose name differs only in the
        /// case of Hhsrs would not be found and the getter would throw.
        /// </summary>
        public Stream HhsrsRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("HhsrsFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing Hhsrs Import Schema");
                }
                return manifestResourceStream;
            }
        }

        /// <summary>
        /// Only the suffix affects matching; the upper-case WHQS in the message is text only.
        /// </summary>
        public Stream WhqsRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("WhqsFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing WHQS Import Schema");
                }
                return manifestResourceStream;
            }
        }

        public Stream PlannedMaintenanceRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("PlannedMaintenanceFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing Planned Maintenance Import Schema");
                }
                return manifestResourceStream;
            }
        }

        /// <summary>
        /// Serves SurveyComponent.PropertyAttributes. The suffix is singular,
        /// PropertyAttributeFileSchema.xml, although the enum member is plural.
        /// </summary>
        public Stream PropertyAttributeRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("PropertyAttributeFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing Property Attribute Import Schema");
                }
                return manifestResourceStream;
            }
        }

        /// <summary>
        /// Serves SurveyComponent.ScheduleOfRates; the property and the resource suffix use Rates
        /// rather than the enum member's name.
        /// </summary>
        public Stream RatesRowSchema
        {
            get
            {
                Assembly assembly = Assembly.GetCallingAssembly();
                string[] manifestResourceNames = assembly.GetManifestResourceNames();
                Stream manifestResourceStream = null;
                foreach (string str in manifestResourceNames)
                {
                    if (str.EndsWith("RatesFileSchema.xml"))
                    {
                        manifestResourceStream = assembly.GetManifestResourceStream(str);
                    }
                }
                if (manifestResourceStream == null)
                {
                    throw new Exception("Could not locate Embedded Resource containing Rates Import Schema");
                }
                return manifestResourceStream;
            }
        }

        /// <summary>
        /// ReadXml without an inline schema infers tables from how elements nest. Column elements
        /// become the column table, and value elements under a column become a child table reached
        /// through the column_value relation.
        /// </summary>
        public void getXmlSchema(SurveyComponent component)
        {
            DataSet set = new DataSet();
            DataTable table;
            // Each case only chooses the resource stream, and all nine feed the same parsing
            // below. A SurveyComponent value with no case reaches the default and throws.
            switch (component)
            {
                case SurveyComponent.PropertyAddress:
                    set.ReadXml(this.AddressRowSchema);
                    break;

                case SurveyComponent.ApplianceServicing:
                    set.ReadXml(this.ApplianceRowSchema);
                    break;

                case SurveyComponent.Asbestos:
                    set.ReadXml(this.AsbestosRowSchema);
                    break;

                case SurveyComponent.DecentHomes:
                    set.ReadXml(this.DecentHomesRowSchema);
                    break;

                case SurveyComponent.HHSRS:
                    set.ReadXml(this.HhsrsRowSchema);
                    break;

                case SurveyComponent.WHQS:
                    set.ReadXml(this.WhqsRowSchema);
                    break;

                case SurveyComponent.PlannedMaintenance:
                    set.ReadXml(this.PlannedMaintenanceRowSchema);
                    break;

                case SurveyComponent.PropertyAttributes:
                    set.ReadXml(this.PropertyAttributeRowSchema);
                    break;

                case SurveyComponent.ScheduleOfRates:
                    set.ReadXml(this.RatesRowSchema);
                    break;

                default:
                    throw new Exception("Survey Component was not recognised");
            }
            // Tables returns null when the XML has no column elements, and then the loop below
            // throws NullReferenceException. The schema file must therefore define at least one
            // column.
            table = set.Tables["column"];
            // Cleared only after the new XML has loaded, so a missing resource or an unknown
            // component leaves the previous columns in place.
            this.columnSchemas.Clear();
            foreach (DataRow row in table.Rows)
            {
                // Each column row must supply name, type, maxlength, allownullvalues, defaultvalue
                // and required; the DataRow indexer throws if an inferred column is absent. The
                // type text gets a System. prefix, so type "Int32" resolves to System.Int32, and a
                // name that does not resolve yields null from Type.GetType. The other fields go
                // through Convert, so "50" becomes 50 and "true" becomes true.
                ColumnSchema schema = new ColumnSchema(row["name"].ToString(), Type.GetType("System." + row["type"]), Convert.ToInt32(row["maxlength"]), Convert.ToBoolean(row["allownullvalues"]), row["defaultvalue"].ToString(), Convert.ToBoolean(row["required"]));
                // Lookup columns take their allowed values from the database instead of from
                // nested XML, using the query text in the row's lookupquery field.
                if (schema.IsDatabaseLookup)
                {
                    SQLServer server = Utilities.CreateSqlServer();
                    DataTable table2 = server.GetDataTable(row["lookupquery"].ToString());
                    // The server is disposed before the result is read; the returned DataTable
                    // holds its rows in memory, so they can still be read.
                    server.Dispose();
                    for (int i = 0; i < table2.Rows.Count; i++)
                    {
                        // Only the first column of each result row is used, converted to a string
                        // and added in the order the query returns.
                        schema.FixedValues.Add(table2.Rows[i][0].ToString());
                    }
                }
                else
                {
                    // DataSet inference stores the text of each nested value element in
                    // value_Text. Unlike the lookup branch, these values are added as the raw cell
                    // objects without ToString, and a column with no value elements adds nothing
                    // here.
                    foreach (DataRow row2 in row.GetChildRows("column_value"))
                    {
                        schema.FixedValues.Add(row2["value_Text"]);
                    }
                }
                this.columnSchemas.Add(schema);
            }
        }
    }
}
