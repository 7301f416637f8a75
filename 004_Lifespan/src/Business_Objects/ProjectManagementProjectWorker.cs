using System;
using System.Threading;
using System.Windows.Forms;
using Lifespan.Transfer_Objects;
using Lifespan.Business_Objects;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Wrapper class to handle marshalling in a WinForms application
    /// </summary>
    public class ProjectManagementProjectWorker
    {
        /// <summary>
        /// Define the signature of the delegate as Winforms requires one
        /// This will be called by the worker when it is done
        /// </summary>
        public delegate void UpdateProjectListDelegate(ProjectCollection projects, String error);
        
        /// <summary>
        /// A reference to the project management object
        /// </summary>
        private ProjectManagementProject projectBob;
        /// <summary>
        /// This holds the application sender
        /// </summary>
        private ContainerControl senderControl = null;
        /// <summary>
        /// Will be used as the callback delegate
        /// </summary>
        private Delegate senderDelegate = null;

        /// <summary>
        /// Initializes a new instance of the ProjectManagementProjectWorker class
        /// </summary>
        public ProjectManagementProjectWorker(ProjectManagementCredentials credentials, ContainerControl sender, Delegate senderDelegate)
        {

            // All three arguments are needed: the credentials for the calls, and the control and
            // delegate to report back on the UI thread.
            if (sender == null || senderDelegate == null || credentials == null ) 
            {
                throw new ArgumentNullException();
            }

            this.senderControl = sender;
            this.senderDelegate = senderDelegate;
            
            projectBob = new ProjectManagementProject(credentials);
        }
        /// <summary>
        /// This is used by the worker thread to begin execution.
        /// </summary>
        public void GetProjects(object state)
        {
            // Runs as a background thread so it does not keep the application alive on close.
            Thread.CurrentThread.IsBackground = true;
            // Meant to be queued with a state object, such as a ThreadPool work item; the state is
            // ignored.
            DoGetProjects();
        }
        /// <summary>
        /// Begins the process of retrieving the users projects
        /// </summary>
        private void DoGetProjects()
        {
            // Each call adds the handler again, so calling DoGetProjects twice on the same
            // instance reports every result twice.
            projectBob.ProjectsRetrieved += new ProjectManagementProject.ProjectManagementProjectEvent(projectBob_ProjectsRetrieved);
            projectBob.GetProjectList();
        }
        /// <summary>
        /// This handles the complete or failed attempt to retrieve the project list
        /// </summary>
        /// <param name="sender">Object that sent the message</param>
        /// <param name="e">Arguments</param>
        private void projectBob_ProjectsRetrieved(Object sender, ProjectManagementProjectEventArgs e)
        {
            // The exception detail is replaced by a fixed message; the callback gets either
            // projects or an error string, never both.
            if (e.Exception != null)
            {
                CompleteRequest(null,"An error occured retrieving the projects list");
                return;
            }
            CompleteRequest(e.Projects, null);
        }
        /// <summary>
        /// Will marshal completion of worker back to main thread. 
        /// </summary>
        /// <param name="projects">The retrieved projects.</param>
        /// <param name="error">The error message, if any.</param>
        private void CompleteRequest(ProjectCollection projects, String error)
        {
            try
            {
                // BeginInvoke queues senderDelegate on the control's UI thread with (projects,
                // error), so the delegate must take those two arguments. Any exception, such as
                // one from a control already disposed when the form is closing, is swallowed and
                // the result dropped.
                senderControl.BeginInvoke(senderDelegate, new Object[] {projects, error});
            }
            catch { }
        }
        
    }
}
