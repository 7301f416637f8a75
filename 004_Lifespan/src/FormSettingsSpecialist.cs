/*
 * Edits two flat lookups kept by SpecialistSurveyDao, the specialist survey types and the
 * problems, chosen through two fixed text groups. Each hook compares the group with the Problems
 * text and treats anything else as the specialist list. GetText and DeleteItem decide by the
 * item's type instead.
 */
using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>The specialist survey types and the problems a specialist survey records (SpecialistSurveyDao).</summary>
    public class FormSettingsSpecialist : FormLookupList
    {
        private const string Specialists = "Specialists";
        private const string Problems = "Problems";
        /// <summary>
        /// One DAO serves both lists for the life of the form.
        /// </summary>
        private SpecialistSurveyDao dao = new SpecialistSurveyDao();

        public FormSettingsSpecialist()
        {
            Text = "Specialist Survey Types / Problems";
        }

        protected override IList GetGroups()
        {
            return new string[] { Specialists, Problems };
        }

        protected override IList GetItems(object group)
        {
            // A plain string comparison: any group other than Problems, null included, gives the
            // specialists.
            if ((string)group == Problems)
                return dao.SelectMultipleLookupProblem();
            return dao.SelectMultipleLookupSpecialist();
        }

        protected override string GetText(object item)
        {
            return item is LookupProblem ? ((LookupProblem)item).Problem : ((LookupSpecialist)item).Specialist;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            if ((string)group == Problems)
            {
                // Problems are created without a menu order, and an edit changes the listed item
                // object itself.
                LookupProblem problem = item == null ? new LookupProblem() : (LookupProblem)item;
                problem.Problem = text;
                if (item == null)
                    dao.CreateLookupProblem(problem);
                else
                    dao.UpdateLookupProblem(problem);
            }
            else if (item == null)
            {
                LookupSpecialist row = new LookupSpecialist();
                row.Specialist = text;
                // A new specialist gets a menu order one past the count listed: with 2
                // specialists, it gets 3.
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
            // Chosen by the item's type: a problem is deleted by ProblemCode, and anything else is
            // cast as a specialist.
            if (item is LookupProblem)
                dao.DeleteLookupProblem(((LookupProblem)item).ProblemCode);
            else
                dao.DeleteLookupSpecialist(((LookupSpecialist)item).SpecialistCode);
        }
    }
}
