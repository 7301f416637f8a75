namespace Lifespan.Transfer_Objects {
    /// <summary>The project-management service's reply to GET User/: the signed-in user.</summary>
    public class ProjectManagementUser {
        public int UserID { get; set; }
    }
}
