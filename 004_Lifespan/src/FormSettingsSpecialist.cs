using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>The specialist survey types (SpecialistSurveyDao).</summary>
    public class FormSettingsSpecialist : FormLookupList
    {
        private SpecialistSurveyDao dao = new SpecialistSurveyDao();

        public FormSettingsSpecialist()
        {
            Text = "Specialist Survey Types";
        }

        protected override IList GetItems(object group)
        {
            return dao.SelectMultipleLookupSpecialist();
        }

        protected override string GetText(object item)
        {
            return ((LookupSpecialist)item).Specialist;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            if (item == null)
            {
                LookupSpecialist row = new LookupSpecialist();
                row.Specialist = text;
                row.MenuOrder = (short)(Items.Count + 1);
                dao.CreateLookupSpecialist(row);
            }
            else
            {
                LookupSpecialist row = (LookupSpecialist)item;
                row.Specialist = text;
                dao.UpdateLookupSpecialist(row);
            }
        }

        protected override void DeleteItem(object group, object item)
        {
            dao.DeleteLookupSpecialist(((LookupSpecialist)item).SpecialistCode);
        }
    }
}
