using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Xml.Serialization;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    public class GenericInterfaceSchemaTests
    {
        // RowSchema reads each schema with DataSet.ReadXml, resolves "System." + type, and asks
        // every column row for its "column_value" children.
        [Fact]
        public void EverySchemaResourceReadsAsRowSchemaExpects()
        {
            var assembly = typeof(ProjectCollection).Assembly;
            var names = assembly.GetManifestResourceNames().Where(n => n.EndsWith("FileSchema.xml")).ToList();
            Assert.Equal(8, names.Count);
            foreach (string name in names)
            {
                var set = new DataSet();
                using (Stream s = assembly.GetManifestResourceStream(name))
                    set.ReadXml(s);
                DataTable columns = set.Tables["column"];
                Assert.True(columns.Rows.Count > 0, name);
                foreach (DataRow row in columns.Rows)
                {
                    Assert.NotNull(Type.GetType("System." + row["type"]));
                    Convert.ToInt32(row["maxlength"]);
                    Convert.ToBoolean(row["allownullvalues"]);
                    Convert.ToBoolean(row["required"]);
                    row.GetChildRows("column_value");
                }
            }
        }

        // The address import reads the UPRN as field 8 and the row's action from the last field.
        [Fact]
        public void AddressSchemaHasUprnNinthAndActionLast()
        {
            var set = new DataSet();
            using (Stream s = typeof(ProjectCollection).Assembly.GetManifestResourceStream("Lifespan.Generic_Interface.AddressFileSchema.xml"))
                set.ReadXml(s);
            DataRowCollection rows = set.Tables["column"].Rows;
            Assert.Equal("UPRN", rows[8]["name"]);
            Assert.Equal("Action", rows[rows.Count - 1]["name"]);
        }
    }

    public class ProjectManagementServiceXmlTests
    {
        [Fact]
        public void ProjectListAndUserReadFromServiceXml()
        {
            var projects = (ProjectCollection)new XmlSerializer(typeof(ProjectCollection)).Deserialize(new StringReader(
                "<ProjectCollection><Project><ProjectID>7</ProjectID><Name>Roofs 2027</Name></Project></ProjectCollection>"));
            Assert.Equal(7, projects.Single().ProjectID);
            Assert.Equal("Roofs 2027", projects[0].FriendlyName);

            var user = (ProjectManagementUser)new XmlSerializer(typeof(ProjectManagementUser)).Deserialize(new StringReader(
                "<ProjectManagementUser><UserID>42</UserID></ProjectManagementUser>"));
            Assert.Equal(42, user.UserID);
        }
    }
}
