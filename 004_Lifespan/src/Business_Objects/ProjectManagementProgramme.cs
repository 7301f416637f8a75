using System;
using System.Collections.Generic;
using System.Net;
using Lifespan.Core;
using Lifespan.Properties;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// The completed works reported by the project management service, to be imported into
    /// Lifespan. FillCompletedWorks asks the service for each project's programme items
    /// ("{service}/Programme/{ProjectID}?completed=true") and keeps those with an installation date.
    /// </summary>
    public class ProjectManagementProgramme
    {
        public ProgrammeCollection Programmes { get; private set; }

        public ProjectManagementProgramme()
        {
            Programmes = new ProgrammeCollection();
        }

        public ProjectManagementProgramme(ProgrammeCollection programmes)
        {
            Programmes = programmes ?? new ProgrammeCollection();
        }

        /// <summary>Adds the completed works of the given projects; returns how many there are now.</summary>
        public int FillCompletedWorks(IEnumerable<Project> projects)
        {
            return FillCompletedWorks(projects, new ProjectManagementCredentials { Username = SystemSettings.ProjectManagementUserName, Password = SystemSettings.ProjectManagementPassword });
        }

        public int FillCompletedWorks(IEnumerable<Project> projects, ProjectManagementCredentials credentials)
        {
            HttpWrapper wrapper = new HttpWrapper();
            wrapper.UseNamespaces = true;
            foreach (Project project in projects)
            {
                HttpWrapperRequest request = new HttpWrapperRequest(HttpMethod.GET);
                request.SetCredentials(credentials.Username, credentials.Password);
                string url = String.Format("{0}/Programme/{1}?completed=true", Settings.Default.Lifespan_ProjectManagement_Service, project.ProjectID);
                HttpWrapperResponse<ProgrammeCollection> response = wrapper.Send<ProgrammeCollection>(request, url);
                if (response == null || response.StatusCode != HttpStatusCode.OK)
                    throw new ApplicationException("The completed works of project '" + project.Name + "' could not be retrieved.");
                if (response.Result == null) continue;
                foreach (Programme item in response.Result)
                {
                    if (item.InstallationDate != null) Programmes.Add(item);
                }
            }
            return Programmes.Count;
        }
    }
}
