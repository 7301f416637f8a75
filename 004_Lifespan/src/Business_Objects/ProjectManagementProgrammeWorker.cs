using System;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Runs the completed works check on a worker thread (GetCompletedWorks, started with the
    /// credentials) and hands the result to the callback on the UI thread of the sender. A failed
    /// check is logged and reported as no works.
    /// </summary>
    public class ProjectManagementProgrammeWorker
    {
        public delegate void ProgrammesRetrievedDelegate(ProgrammeCollection programmes);

        private ProjectManagementProgramme programme;
        private ContainerControl senderControl;
        private ProgrammesRetrievedDelegate callback;

        public ProjectManagementProgrammeWorker(ProjectManagementProgramme programme, ContainerControl sender, ProgrammesRetrievedDelegate callback)
        {
            if (programme == null || sender == null || callback == null) throw new ArgumentNullException();
            this.programme = programme;
            this.senderControl = sender;
            this.callback = callback;
        }

        public void GetCompletedWorks(object state)
        {
            ProgrammeCollection result = null;
            try
            {
                ProjectManagementCredentials credentials = (ProjectManagementCredentials)state;
                ProjectManagementProject projects = new ProjectManagementProject(credentials);
                projects.GetProjectList();
                if (projects.Projects != null)
                {
                    programme.FillCompletedWorks(projects.Projects, credentials);
                    result = programme.Programmes;
                }
            }
            catch (Exception ex)
            {
                Utilities.LogGeneralException(ex);
            }
            try
            {
                senderControl.BeginInvoke(callback, new object[] { result });
            }
            catch (InvalidOperationException) { }
        }
    }
}
