namespace Lifespan.Business_Objects
{
    /// <summary>
    /// This will contain the user's credentials
    /// </summary>
    public class ProjectManagementCredentials
    {
        /// <summary>
        /// This is the username
        /// </summary>
        /// <value>The username.</value>
        public string Username
        {
            // The name and password are sent with every request to the project service.
            get;
            set;
        }
        /// <summary>
        /// The user's password
        /// </summary>
        /// <value>The password.</value>
        public string Password
        {
            get;
            set;
        }
    }
}
