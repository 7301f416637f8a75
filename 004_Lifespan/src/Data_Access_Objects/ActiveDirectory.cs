/*
 * Looks up a user's full name and email address in Active Directory by account name.
 * LoadAccountDetails reads the default naming context from RootDSE, binds to the Users container
 * of the current user's domain, and runs a subtree search. The search filter embeds the username
 * after EscapeLdapFilterValue has escaped it.
 */
using System.DirectoryServices;
using System.Text;

namespace Lifespan.Data_Access_Objects
{
    class ActiveDirectory
    {
        public ActiveDirectory()
        {

        }



        public struct User
        {
            public string FullName, EmailAddress;
        }



        public User LoadAccountDetails(string username)
        {
            DirectoryEntry rootDSE = new DirectoryEntry("LDAP://RootDSE");
            string defaultNamingContext = rootDSE.Properties["defaultNamingContext"][0].ToString();

            DirectoryEntry folder = new DirectoryEntry("LDAP://" + System.Environment.UserDomainName + ":389/CN=Users," + defaultNamingContext);

            try
            {
                // Reading NativeObject forces the bind, so any bind failure surfaces here and is
                // rethrown with a fixed message that drops the original error.
                var nativeObject = folder.NativeObject;
            }
            catch
            {
                throw new System.Exception("Active directory username and password incorrect.");
            }

            DirectorySearcher adSearch = new DirectorySearcher("(&(objectCategory=person)(objectClass=user)(SAMAccountNAME=" + EscapeLdapFilterValue(username) + "))");
            adSearch.SearchRoot = folder;
            adSearch.SearchScope = SearchScope.Subtree;


            foreach (SearchResult keyResult in adSearch.FindAll())
            {

                // Only the first match is used; indexing [0] throws if the entry has no cn or mail
                // value.
                var user = new User { FullName = keyResult.Properties["cn"][0].ToString(), EmailAddress = keyResult.Properties["mail"][0].ToString() };

                return user;

            }

            // Reached only when the search returns no entries.
            throw new System.Exception("No matches were found within the directory");
        }

        private static string EscapeLdapFilterValue(string value)
        {
            // Null or empty input comes back unchanged.
            if (string.IsNullOrEmpty(value))
                return value;

            StringBuilder escaped = new StringBuilder(value.Length);
            foreach (char c in value)
            {
                // Each filter metacharacter becomes a backslash and two hex digits, so "a*b"
                // becomes "a\2ab".
                switch (c)
                {
                    case '\\': escaped.Append("\\5c"); break;
                    case '*': escaped.Append("\\2a"); break;
                    case '(': escaped.Append("\\28"); break;
                    case ')': escaped.Append("\\29"); break;
                    case '\0': escaped.Append("\\00"); break;
                    default: escaped.Append(c); break;
                }
            }
            return escaped.ToString();
        }

    }
}
