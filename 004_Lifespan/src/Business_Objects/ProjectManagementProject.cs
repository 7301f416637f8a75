using System;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using Lifespan.Properties;
using System.Web;
using System.Net;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Gets the user's projects from the project management web service in two calls: first the
    /// user record, then that user's projects by ID.
    /// </summary>
    public class ProjectManagementProject
    {
        /// <summary>
        /// This will hold references to the credentials
        /// </summary>
        private ProjectManagementCredentials credentials;
        
        /// <summary>
        /// This delegate is used to report success and failed attempts to retrieve the projects 
        /// </summary>
        public delegate void ProjectManagementProjectEvent(Object sender, ProjectManagementProjectEventArgs e);

        /// <summary>
        /// This is used to publish a retrieved list of projects or failure to retrieve the project list
        /// </summary>
        public event ProjectManagementProjectEvent ProjectsRetrieved;
        /// <summary>
        /// Gets the projects.
        /// </summary>
        /// <value>The projects.</value>
        public ProjectCollection Projects
        {
            get;
            private set;
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="ProjectManagementProject"/> class.
        /// </summary>
        public ProjectManagementProject(ProjectManagementCredentials credentials)
        {
            this.credentials = credentials;
        }
        /// <summary>
        /// This will retrieve a list of the user's projects.
        /// </summary>
        public void GetProjectList()
        {
            // Every failure path, including a non-OK status, ends in the catch. The event is
            // therefore raised exactly once per call, with either projects or an exception.
            try
            {
                /*Start by retrieving the user's ID*/
                HttpWrapper wrapper = new HttpWrapper();
                wrapper.UseNamespaces = true;

                HttpWrapperRequest request = new HttpWrapperRequest(HttpMethod.GET);
                request.SetCredentials(credentials.Username, credentials.Password);

                String userUrl = String.Format("{0}/User/",Settings.Default.Lifespan_ProjectManagement_Service);
                HttpWrapperResponse<ProjectManagementUser> user = wrapper.Send<ProjectManagementUser>(request, userUrl);
                
                // The second request needs the UserID, so it is only made after the user lookup
                // returns OK.
                if (user != null && user.StatusCode == HttpStatusCode.OK)
                {
                    HttpWrapperRequest projectApiCall = new HttpWrapperRequest(HttpMethod.GET);
                    projectApiCall.SetCredentials(credentials.Username, credentials.Password);
                
                    // The UserID is the pmid query value, for example "{service}/Project/?pmid=42"
                    // for user 42.
                    String projectApi = String.Format("{0}/Project/?pmid={1}", Settings.Default.Lifespan_ProjectManagement_Service, user.Result.UserID);
                    HttpWrapperResponse<ProjectCollection> projects = wrapper.Send<ProjectCollection>(projectApiCall, projectApi);
                
                    if (projects != null && projects.StatusCode == HttpStatusCode.OK)
                    {
                        Projects = projects.Result;
                        
                        // Projects is set before the event is raised, so handlers can read either
                        // the property or the args.
                        if (ProjectsRetrieved != null)
                        {
                            ProjectsRetrieved(this, new ProjectManagementProjectEventArgs()
                            {
                                Projects = projects.Result,
                            });
                        }
                    }
                    else { throw new ApplicationException(); }
                } else { throw new ApplicationException(); }
            }
            catch (Exception ex) 
            {
                // Projects is cleared on failure so a stale list from an earlier call is not left
                // behind.
                Projects = null; 

                if (ProjectsRetrieved != null)
                {
                    ProjectsRetrieved(this, new ProjectManagementProjectEventArgs()
                    {
                        Projects = null,
                        Exception = ex,
                    });
                }
            }
        }
    }
}
