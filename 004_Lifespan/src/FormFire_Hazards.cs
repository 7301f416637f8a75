using System.Collections;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The hazard descriptions of each fire assessment type, in the three hazard groups the
    /// assessment form reads (sources of ignition, fuel and oxygen). New and edited descriptions
    /// go through FormFireHazard_Modify.
    /// </summary>
    public class FormFire_Hazards : FormLookupList
    {
        private static readonly string[] HazardGroups = { "Source of Ignition", "Source of Fuel", "Source of Oxygen" };

        public FormFire_Hazards()
        {
            Text = "Fire Hazard Descriptions";
            textName.Visible = false;
            buttonSave.Text = "&Edit";
        }

        protected override IList GetGroups()
        {
            ArrayList groups = new ArrayList();
            foreach (FireType type in new FireDAO().SelectMultipleFireType(Utilities.CreateSqlServer()))
                foreach (string group in HazardGroups)
                    groups.Add(new object[] { type, group });
            return groups;
        }

        protected override string GetGroupText(object group)
        {
            object[] pair = (object[])group;
            return ((FireType)pair[0]).Type + " - " + pair[1];
        }

        protected override IList GetItems(object group)
        {
            object[] pair = (object[])group;
            return new FireDAO().getHazardsLookup(((FireType)pair[0]).AssessmentTypeCode, (string)pair[1]);
        }

        protected override string GetText(object item)
        {
            return ((FireDescription)item).Description;
        }

        protected override bool OpenItem(object group, object item)
        {
            if (group == null)
                return true;
            object[] pair = (object[])group;
            FireDescription description;
            if (item == null)
            {
                description = new FireDescription();
                description.AssessmentTypeCode = ((FireType)pair[0]).AssessmentTypeCode;
                description.DescriptionGroup = (string)pair[1];
                description.Type = "Hazard";
                description.Description = "";
                description.OrderAppearsOnForm = Items.Count + 1;
            }
            else
            {
                description = new FireDAO().SelectFireDescription(((FireDescription)item).FireDescriptionCode, Utilities.CreateSqlServer());
            }
            FormFireHazard_Modify form = new FormFireHazard_Modify();
            form.LoadFormData(description);
            form.UpdateParentControl += delegate { };
            form.ShowDialog();
            return true;
        }

        protected override void DeleteItem(object group, object item)
        {
            new FireDAO().DeleteFireDescription(((FireDescription)item).FireDescriptionCode);
        }
    }
}
