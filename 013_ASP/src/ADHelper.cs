/*
 * Searches a directory over LDAP for users or groups, optionally narrowed to a cn prefix and to
 * members of a group given by SID, and returns them as a DataTable keyed by SID. GetObjects is the
 * entry point: it stores the connection settings in fields, releases and rebuilds the
 * DirectoryEntry and DirectorySearcher pair through Dispose and Init, then calls getUsers or
 * getGroups. Those set the searcher's filter, run FindAll and collapse hits with the same SID into
 * ADUser or ADGroup objects. For each hit GetObjects can consult SqlDBManager: users are kept only
 * when the lookup returns -1, while groups are all kept with an IsExists flag. Each call replaces
 * the shared searcher, so one instance should not serve overlapping calls.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.DirectoryServices;
using System.Data;
using System.Security.Principal;

/// <summary>
/// Summary description for ADHelper
/// </summary>
public class ADHelper : IDisposable
{
    public const String LDAPPathParameterName = "LDAPPath";
    public const String LoginToADParameterName = "LoginToAD";
    public const String PasswordToADParameterName = "PasswordToAD";
    public const String IsImpersonationParameterName = "IsImpersonation";

    public const String NameMaskParameterName = "NameMask";
    public const String IsGroupParameterName = "IsGroup";

    /// <summary>
    /// Used as the searcher's PageSize, which turns FindAll into a paged search that fetches up to
    /// this many entries per page.
    /// </summary>
    private const int MaxRecordsCount = 10000;//29.09.2008  

    /// <summary>
    /// Connection settings from the last GetObjects call, read by Init when it binds; a null or
    /// empty path makes Init bind with an empty path.
    /// </summary>
    private String LDAPPath = "";
    private String loginToAD;
    private String passwordToAD;
    /// <summary>
    /// Only compared in GetObjects; Init does not read it.
    /// </summary>
    private Boolean isImpersonation = true;

    //NTLM
    //http://support.microsoft.com/kb/232179/ru

    //http://msdn.microsoft.com/en-us/library/ms180887.aspx


    private DirectoryEntry _globalCatalog;
    /// <summary>
    /// _globalCatalog is the search root of _searcher; both are created together in Init and
    /// released together in Dispose.
    /// </summary>
    private DirectorySearcher _searcher;

    #region constructor
    public ADHelper()
    {
        // Binds with the field defaults: an empty path and null credentials.
        Init();
    }
    #endregion

    #region private functions
    private void Init()
    {
        String ldapPath = "";
        if (!String.IsNullOrEmpty(LDAPPath))
            ldapPath = String.Format("LDAP://{0}", LDAPPath);

        _globalCatalog = new DirectoryEntry(ldapPath, loginToAD, passwordToAD);
        _searcher = new DirectorySearcher(_globalCatalog);
        _searcher.CacheResults = true;
        // A positive page size makes FindAll return results from every page instead of stopping at
        // one server-side limit.
        _searcher.PageSize = MaxRecordsCount;

        // Only these attributes are fetched: getUsers reads objectSid, cn and mail, and getGroups
        // reads objectSid, cn and description. Any new attribute read from a SearchResult must be
        // added here.
        _searcher.PropertiesToLoad.Add("cn");
        _searcher.PropertiesToLoad.Add("objectCategory");
        _searcher.PropertiesToLoad.Add("objectSid");
        _searcher.PropertiesToLoad.Add("distinguishedName");

        _searcher.PropertiesToLoad.Add("mail");

        _searcher.PropertiesToLoad.Add("description");
    }
    #endregion

    /// <summary>
    /// Releases the searcher and root and nulls them, so a second call does nothing. GetObjects
    /// also calls this as a reset before Init, so an instance stays usable after Dispose.
    /// </summary>
    public void Dispose()
    {
        if (_searcher != null)
        {
            _searcher.Dispose();
            _searcher = null;
        }

        if (_globalCatalog != null)
        {
            _globalCatalog.Dispose();
            _globalCatalog = null;
        }
    }

    /// <summary>
    /// Lists objects without a group restriction and with the database check on.
    /// </summary>
    public DataTable GetObjects(String LDAPPath, String LoginToAD, String PasswordToAD, Boolean IsImpersonation, String NameMask, Boolean IsGroup)
    {
        return GetObjects(LDAPPath, LoginToAD, PasswordToAD, IsImpersonation, NameMask, IsGroup, null, false);
    }
    /// <summary>
    /// Gets the users.
    /// </summary>
    /// <returns></returns>
    public DataTable GetObjects(String LDAPPath, 
                                String LoginToAD, 
                                String PasswordToAD, 
                                Boolean IsImpersonation, 
                                String NameMask, 
                                Boolean IsGroup, 
                                String inGroupSid, 
                                Boolean isNoCheckExistsInBD)
    {
        // Every call returns this schema, even when nothing is found. Sid is the primary key, so a
        // second row with the same SID would throw; the SID deduplication in getUsers and
        // getGroups keeps that from happening.
        DataTable result = new DataTable();
        result.Columns.Add("Id", typeof(int));
        result.Columns.Add("Name", typeof(String));
        result.Columns.Add("FullName", typeof(String));
        result.Columns.Add("Email", typeof(String));
        result.Columns.Add("Sid", typeof(String));
        result.Columns.Add("IsExists", typeof(Boolean));
        result.PrimaryKey = new DataColumn[1] { result.Columns["Sid"] };
        // A null path returns the empty table without touching the directory; an empty string goes
        // on and binds with an empty path.
        if (LDAPPath == null) return result;

        // True when any setting differs from the stored one; strings compare case-insensitively
        // and two nulls count as equal. The last term parses as (!stored) == requested, which
        // holds exactly when the two flags differ.
        Boolean useNewInit = !isEQNullString(this.LDAPPath, LDAPPath) ||
                             !isEQNullString(this.loginToAD, LoginToAD) ||
                             !isEQNullString(this.passwordToAD, PasswordToAD) ||
                             !this.isImpersonation == IsImpersonation;

        WindowsImpersonationContext wic = null;
        // While this is active, the search, the SID translation and the database lookups all run
        // under the identity that WindowsIdentity.GetCurrent returned.
        if (IsImpersonation) wic = WindowsIdentity.GetCurrent().Impersonate();
        try
        {
            // Fields are overwritten only on a change, but the searcher is rebuilt on every call
            // either way. The new settings are stored first so that Init binds with them.
            if (useNewInit)
            {
                this.LDAPPath = LDAPPath;
                this.loginToAD = LoginToAD;
                this.passwordToAD = PasswordToAD;
                this.isImpersonation = IsImpersonation;
            }
            // Dispose has to precede Init so the previous searcher and root are released before
            // they are replaced.
            Dispose();
            Init();

            if (!IsGroup)
            {
                ADUser[] users = getUsers(NameMask, inGroupSid);

                foreach (ADUser user in users)
                {
                    // Reading NTAccount translates the SID to a DOMAIN\name account on first use,
                    // which throws if the SID cannot be mapped; that name is the key passed to
                    // GetUser.
                    if (!isNoCheckExistsInBD)
                    {
                        int userId = SqlDBManager.GetUser(user.NTAccount.Value, Configuration.CurrentConnectionString);
                        if (userId == -1)
                        {
                            // IsExists gets no value here, so it stays DBNull for user rows.
                            result.Rows.Add(user.Id, user.NTAccount.Value, user.Name, user.Email, user.Sid.Value);
                        }
                    }
                    else
                    {
                        result.Rows.Add(user.Id, user.NTAccount.Value, user.Name, user.Email, user.Sid.Value);
                    }
                }
            }
            else
            {
                ADGroup[] groups = getGroups(NameMask, inGroupSid);

                foreach (ADGroup group in groups)
                {
                    // Groups are looked up by cn and always listed: IsExists is false when
                    // GetGroup returns -1 and true otherwise. The description fills the Name
                    // column and the cn fills FullName.
                    if (!isNoCheckExistsInBD)
                    {
                        int groupId = SqlDBManager.GetGroup(Configuration.CurrentConnectionString, group.Name, 0);
                        if (groupId == -1)
                        {
                            //int id, String name, String fullName, String email, String sid, Boolean isGroup
                            result.Rows.Add(group.Id, group.Description, group.Name, "", group.Sid.Value, false);//22.12.2009
                        }
                        else
                        {
                            //int id, String name, String fullName, String email, String sid, Boolean isGroup
                            result.Rows.Add(group.Id, group.Description, group.Name, "", group.Sid.Value, true);//22.12.2009
                        }
                    }
                    else
                    {
                        // Without the database check, IsExists stays DBNull.
                        result.Rows.Add(group.Id, group.Description, group.Name, "", group.Sid.Value);//22.12.2009
                    }
                }
            }
        }
        finally
        {
            // Reverts the impersonation on normal exit and also when the search or a database call
            // throws.
            if (wic != null) wic.Undo();
        }
        return result;
    }

    /// <summary>
    /// Null-aware case-insensitive equality: (null, null) gives true, (null, "x") gives false, and
    /// ("dc", "DC") gives true.
    /// </summary>
    private Boolean isEQNullString(String str1, String str2)
    {
        if (str1 == null && str2 == null) return true;
        if (str1 == null || str2 == null) return false;
        return (str1.Equals(str2, StringComparison.InvariantCultureIgnoreCase));
    }

    /// <summary>
    /// Replaces characters that have special meaning in an LDAP filter value with a backslash and
    /// two hex digits, so a(b) becomes a\28b\29. Each input character is handled once, so the
    /// backslashes it adds are not escaped again. An asterisk passes through and still acts as a
    /// wildcard in the cn prefix match. Null comes back as null.
    /// </summary>
    private static String escapeLDAPFilterValue(String value)
    {
        if (value == null) return value;
        StringBuilder sb = new StringBuilder();
        foreach (char c in value)
        {
            switch (c)
            {
                case '\\': sb.Append("\\5c"); break;
                case '(': sb.Append("\\28"); break;
                case ')': sb.Append("\\29"); break;
                case '\0': sb.Append("\\00"); break;
                default: sb.Append(c); break;
            }
        }
        return sb.ToString();
    }

    /// <summary>
    /// Chooses one of four filters depending on whether a mask and a group SID are given. The mask
    /// becomes a cn prefix, so Ann gives (cn=Ann*), and the SID goes into a
    /// memberOf=&lt;sid=...&gt; clause without escaping. Requiring objectCategory=person as well as
    /// objectClass=user leaves out computer accounts, which also have objectClass user.
    /// </summary>
    private ADUser[] getUsers(String nameMask, String inGroupSid)
    {
        List<SecurityIdentifier> sidList = new List<SecurityIdentifier>();
        List<ADUser> list = new List<ADUser>();

        if (String.IsNullOrEmpty(nameMask))
        {
            if (!String.IsNullOrEmpty(inGroupSid))
            {
                _searcher.Filter = String.Format("(&(objectClass=user)(objectCategory=person)(memberOf=<sid={0}>))", inGroupSid);
            }
            else
            {
                _searcher.Filter = String.Format("(&(objectClass=user)(objectCategory=person))");
            }
        }
        else
        {
            if (!String.IsNullOrEmpty(inGroupSid))
            {
                _searcher.Filter = String.Format("(&(objectClass=user)(objectCategory=person)(cn={0}*)(memberOf=<sid={1}>))", escapeLDAPFilterValue(nameMask), inGroupSid);
            }
            else
            {
                _searcher.Filter = String.Format("(&(objectClass=user)(objectCategory=person)(cn={0}*))", escapeLDAPFilterValue(nameMask));
            }
        }

        SearchResultCollection results = null;

        try
        {
            // Directory COM errors are rewrapped with a localized message built from their message
            // and inner exception; any other failure becomes an ApplicationException that carries
            // only the message.
            results = _searcher.FindAll();
        }
        catch (System.Runtime.InteropServices.COMException coe)
        {
            throw new Exception(String.Format(ResourceHelper.LoadResString("MSG_AD_SEARCHER_ERROR"), coe.Message, coe.InnerException));
        }
        catch (Exception exc)
        {
            throw new ApplicationException(exc.Message);
        }
        
        try
        {
            // Entries whose SID was already seen are skipped, which relies on SecurityIdentifier
            // comparing by value. objectSid and cn are read as always present, while a missing
            // mail becomes an empty string.
            foreach (SearchResult result in results)
            {
                SecurityIdentifier sid = new SecurityIdentifier((byte[])result.Properties["objectSid"][0], 0);
                if (!sidList.Contains(sid))
                {
                    sidList.Add(sid);
                    list.Add(new ADUser(
                        sid ?? new SecurityIdentifier((byte[])result.Properties["objectSid"][0], 0),
                        (String)result.Properties["cn"][0],
                        (result.Properties["mail"].Count > 0) ? (String)result.Properties["mail"][0] : ""
                        ));
                }
            }
        }
        finally
        {
            // The collection holds unmanaged search resources, so it is disposed even when
            // building an entry throws.
            results.Dispose();
        }

        return list.ToArray();
    }

    private ADGroup[] getGroups(String nameMask, String inGroupSid)
    {
        List<SecurityIdentifier> sidList = new List<SecurityIdentifier>();
        List<ADGroup> list = new List<ADGroup>();

        if (String.IsNullOrEmpty(nameMask))
        {
            // Unlike getUsers, the membership clause is added whenever inGroupSid is not null, so
            // an empty string still produces a memberOf clause.
            if (inGroupSid != null)
            {
                _searcher.Filter = String.Format("(&(objectClass=group)(objectCategory=group)(memberOf=<sid={0}>))", inGroupSid);
            }
            else
            {
                _searcher.Filter = String.Format("(&(objectClass=group)(objectCategory=group))");
            }
        }
        else
        {
            if (inGroupSid != null)
            {
                _searcher.Filter = String.Format("(&(objectClass=group)(objectCategory=group)(cn={0}*)(memberOf=<sid={1}>))", escapeLDAPFilterValue(nameMask), inGroupSid);
            }
            else
            {
                _searcher.Filter = String.Format("(&(objectClass=group)(objectCategory=group)(cn={0}*))", escapeLDAPFilterValue(nameMask));
            }
        }

        SearchResultCollection results = null;

        try
        {
            results = _searcher.FindAll();
        }
        catch (System.Runtime.InteropServices.COMException coe)
        {
            throw new Exception(String.Format(ResourceHelper.LoadResString("MSG_AD_SEARCHER_ERROR"), coe.Message, coe.InnerException));
        }
        catch (Exception exc)
        {
            throw new ApplicationException(exc.Message);
        }

        try
        {
            foreach (SearchResult result in results)
            {
                // Same SID deduplication as in getUsers; a missing description becomes an empty
                // string, which then fills the Name column in GetObjects.
                SecurityIdentifier sid = new SecurityIdentifier((byte[])result.Properties["objectSid"][0], 0);
                if (!sidList.Contains(sid))
                {
                    sidList.Add(sid);
                    list.Add(new ADGroup(
                        sid ?? new SecurityIdentifier((byte[])result.Properties["objectSid"][0], 0),
                        (String)result.Properties["cn"][0],
                        (result.Properties["description"].Count > 0) ? (String)result.Properties["description"][0] : ""
                        ));
                }
            }
        }
        finally
        {
            results.Dispose();
        }
        return list.ToArray();
    }

    /// <summary>
    /// Holds a group's SID, cn and description as read from one search result.
    /// </summary>
    private class ADGroup
    {
        /// <summary>
        /// Static and shared by every ADGroup instance; both constructors advance it.
        /// </summary>
        private static int idCounter = 1;

        private int id;
        private String description = "";
        private String name = "";
        private SecurityIdentifier sid;

        public int Id
        {
            get { return id; }
            set { id = value; }
        }
        public String Description
        {
            get { return description; }
            set { description = value; }
        }
        public String Name
        {
            get { return name; }
            set { name = value; }
        }
        public SecurityIdentifier Sid
        {
            get { return sid; }
            set { sid = value; }
        }

        public ADGroup()
        {
            idCounter++;
            id = idCounter;
        }

        public ADGroup(SecurityIdentifier _sid, String _name, String _description)
        {
            idCounter++;

            sid = _sid;
            name = _name;
            description = _description;
        }

    }

    /// <summary>
    /// Holds a user's SID, cn and mail, plus an account name derived from the SID.
    /// </summary>
    private class ADUser
    {
        /// <summary>
        /// Static, so ids keep rising across searches for the life of the process. The first user
        /// created gets 2, because the counter is incremented before it is read.
        /// </summary>
        private static int idCounter = 1;

        private int id;
        private String email = "";
        private String name = "";
        private SecurityIdentifier sid;
        private NTAccount ntAccount;

        public int Id
        {
            get { return id; }
            set { id = value; }
        }
        public String Email
        {
            get { return email; }
            set { email = value; }
        }
        public String Name
        {
            get { return name; }
            set { name = value; }
        }
        /// <summary>
        /// Translates the SID on first read and caches the result. Setting it clears the SID so the
        /// two never disagree, and the SID is then recomputed from the account on its next read.
        /// </summary>
        public NTAccount NTAccount
        {
            get
            {
                if (ntAccount == null && sid != null)
                    ntAccount = (NTAccount)sid.Translate(typeof(NTAccount));
                return ntAccount;
            }
            set
            {
                ntAccount = value;
                sid = null;
            }
        }
        /// <summary>
        /// Mirror of NTAccount: translates the account to a SID when only the account is known, and
        /// setting it clears the cached account.
        /// </summary>
        public SecurityIdentifier Sid
        {
            get
            {
                if (sid == null && ntAccount != null)
                    sid = (SecurityIdentifier)ntAccount.Translate(typeof(SecurityIdentifier));
                return sid;
            }
            set
            {
                sid = value;
                ntAccount = null;
            }
        }

        public ADUser()
        {
            idCounter++;
            id = idCounter;
        }

        public ADUser(SecurityIdentifier _sid, String _name, String _email)
        {
            idCounter++;
            id = idCounter;

            sid = _sid;
            name = _name;
            email = _email;
        }
    }
}
