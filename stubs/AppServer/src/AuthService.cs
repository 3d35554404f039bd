// Part of the application-server stand-in: the account service (urn:WelleLiaAuthService) at
// /WelleLia11/Server/AuthService.dll?Handler=AuthService (also /wellelia10/server/...), open to anonymous callers
// as the account site's registration needs. Passwords are kept as the console keeps them (Global.PasswordHash).
using System;
using System.Linq;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace AppServer
{
    [XmlType(Namespace = "urn:WelleLiaAuthService")]
    public class UserInfo
    {
        public string Name;
        public string FullName;
        public string Email;
    }

    [XmlType(Namespace = "urn:WelleLiaAuthService")]
    public class RolePermissionInfo
    {
        public string BatchTypeName;
        public string ProjectName;
        public int RoleType;
    }

    [XmlType(Namespace = "urn:WelleLiaAuthService")]
    public class PermissionRequestInfo
    {
        public long CreationDate;
        public long ProcessedDate;
        public bool IsProcessed;
        public string Text;
    }

    [WebService(Namespace = "urn:WelleLiaAuthService")]
    [WebServiceBinding(Name = "WelleLiaAuthServiceSoap", Namespace = "urn:WelleLiaAuthService")]
    [SoapDocumentService(RoutingStyle = SoapServiceRoutingStyle.RequestElement)]
    public class AuthService : WebService
    {
        [WebMethod]
        [SoapDocumentMethodAttribute("#GetUser", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public UserInfo GetUser(string userName)
        {
            return Store.One("SELECT Name, FullName, Email FROM Users WHERE Name=@p0", r => new UserInfo { Name = r.S("Name"), FullName = r.S("FullName"), Email = r.S("Email") }, userName);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CreateUser", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int CreateUser(string userName, string fullName, string password, string email)
        {
            // the new user's id; -1 when the login is taken or empty
            if (string.IsNullOrWhiteSpace(userName)) return -1;
            lock (Store.Sync)
            {
                if (FindUser(userName) > 0) return -1;
                int id = Store.Insert("INSERT INTO Users (Name, FullName, Email, PasswordHash) VALUES (@p0,@p1,@p2,@p3)", userName, fullName ?? "", email ?? "", Global.PasswordHash(password ?? ""));
                Store.Log(0, id, 0, 0, 0, 0, "User added: " + userName);
                return id;
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#FindUser", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int FindUser(string userName)
        {
            return Store.Scalar<int>("SELECT Id FROM Users WHERE Name=@p0", userName);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#UpdateUser", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void UpdateUser(int userId, string userName, string fullName, string email)
        {
            if (Store.Exec("UPDATE Users SET Name=@p1, FullName=@p2, Email=@p3 WHERE Id=@p0", userId, userName, fullName ?? "", email ?? "") == 0)
                throw new SoapException("User " + userId + " does not exist.", SoapException.ServerFaultCode);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#ChangePassword", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool ChangePassword(string userName, string oldPassword, string newPassword)
        {
            if (Global.CheckPassword(userName, oldPassword) == 0 || newPassword == null) return false;
            return Store.Exec("UPDATE Users SET PasswordHash=@p1, NeedResetPassword=0 WHERE Name=@p0", userName, Global.PasswordHash(newPassword)) > 0;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#ValidateUser", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool ValidateUser(string userName, string passwordHash)
        {
            return Global.CheckPassword(userName, passwordHash) != 0;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetUserRequests", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("requests", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public PermissionRequestInfo[] GetUserRequests(string userName)
        {
            return Store.Query("SELECT pr.* FROM PermissionRequests pr JOIN Users u ON u.Id=pr.UserId WHERE u.Name=@p0 ORDER BY pr.Id",
                r => new PermissionRequestInfo { CreationDate = r.L("CreationDate"), ProcessedDate = r.L("ProcessedDate"), IsProcessed = r.B("IsProcessed"), Text = r.S("Text") }, userName).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetUserPermissions", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("rolePermissions", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public RolePermissionInfo[] GetUserPermissions(string userName)
        {
            return Store.Query("SELECT p.Name AS ProjectName, COALESCE(bt.Name, '') AS BatchTypeName, r.Type FROM Users u JOIN UserRoles ur ON ur.UserId=u.Id JOIN Roles r ON r.Id=ur.RoleId " +
                "JOIN Projects p ON p.Id=r.ProjectId LEFT JOIN BatchTypes bt ON bt.Id=ur.BatchTypeId WHERE u.Name=@p0 ORDER BY p.Id, r.Type",
                r => new RolePermissionInfo { ProjectName = r.S("ProjectName"), BatchTypeName = r.S("BatchTypeName"), RoleType = r.I("Type") }, userName).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CreatePermissionRequest", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool CreatePermissionRequest(string userName, string requestText)
        {
            int id = FindUser(userName);
            if (id <= 0 || string.IsNullOrEmpty(requestText)) return false;
            Store.Insert("INSERT INTO PermissionRequests (UserId, Text, CreationDate) VALUES (@p0,@p1,@p2)", id, requestText, Store.Now);
            return true;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#UserNeedToResetPassword", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool UserNeedToResetPassword(string userName)
        {
            return Store.Scalar<int>("SELECT NeedResetPassword FROM Users WHERE Name=@p0", userName) != 0;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#IsDatabaseConnected", RequestNamespace="urn:WelleLiaAuthService", ResponseNamespace="urn:WelleLiaAuthService", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool IsDatabaseConnected()
        {
            return Store.Scalar<int>("SELECT COUNT(*) FROM Users") >= 0;
        }
    }
}
