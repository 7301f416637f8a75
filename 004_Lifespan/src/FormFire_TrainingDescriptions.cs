using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The fire training descriptions, shared by every assessment type and listed in form order.
    /// New and edited descriptions go through FormFire_Training_Modify, which also renumbers the
    /// order of the others.
    /// </summary>
    public class FormFire_TrainingDescriptions : FormLookupList
    {
        private int PropertyCode;

        public FormFire_TrainingDescriptions(int PropertyCodeIn)
        {
            PropertyCode = PropertyCodeIn;
            Text = "Fire Training Descriptions";
            textName.Visible = false;
            buttonSave.Text = "&Edit";
        }

        protected override IList GetItems(object group)
        {
            return new FireDAO().GetFireTrainingLookup();
        }

        protected override string GetText(object item)
        {
            return ((FireDescription)item).Description;
        }

        protected override bool OpenItem(object group, object item)
        {
            FormFire_Training_Modify form = new FormFire_Training_Modify();
            if (item == null)
                form.LoadFormData(null, Items.Count + 1);
            else
                form.LoadFormData((FireDescription)item, ((FireDescription)item).OrderAppearsOnForm);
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
