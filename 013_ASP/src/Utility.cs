using System;
using System.Collections.Generic;
using System.Data;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Text;
using System.Web;
using System.Web.Security;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Security.Cryptography;

public static class Utility
{
    /// <summary>
    /// This method checks if the String is null or empty. In case it does it returns the specified defult value.
    /// Structure is analogous to ASP
    /// </summary>

    /// <param name="StringValue"> A nabdatory parameter which defines the value of the text to test on null or empty</param>

    /// <param name="StringDefaultValue"> A nabdatory parameter which defines the value of the text if null or empty</param>


    /// <returns>If passed string is valid than reurts the value of that string else returns the value of StringDefaultValue</returns>


    public static string IIF(string StringValue, string StringDefaultValue)
    {

        if (string.IsNullOrEmpty(StringValue))
        {
            return StringDefaultValue;
        }

        else
        {
            return StringValue;
        }
    }

    /// <summary>
    /// Convert from Seconds to TimeSpan(in hours)
    /// </summary>
    /// <param name="timeInSeconds">inputed time in seconds</param>
    /// <returns>string with converting time in hours</returns>
    public static string GetTimeInHours(int timeInSeconds)
    {
        TimeSpan timeSpan = TimeSpan.FromSeconds((double)timeInSeconds);
        return timeSpan.ToString();
    }

    /// <summary>
    /// Calculate processingspeed
    /// </summary>
    /// <param name="timeInSeconds">inputed time in seconds</param>
    /// <param name="pageCount">count of pages</param>
    /// <returns>string with calculation processingspeed</returns>
    public static string GetProcessingSpeed(int timeInSeconds, int pageCount)
    {
        if (timeInSeconds == 0)
            return string.Empty;
        return ((pageCount * 60 * 60) / timeInSeconds).ToString();
    }

    public static string GetEventImageUrl(int type)
    {
        SqlDBManager.EventType eventType = (SqlDBManager.EventType)type;
        switch (eventType)
        {
            case SqlDBManager.EventType.Error:
                return "Images/error.gif";
            case SqlDBManager.EventType.Warning:
                return "Images/warning.gif";
            default:
                return "Images/info.gif";
        }
    }

    /// <summary>
    /// Convert batchid to string. If the batchid = -1 than returns empty string, otherwise returns convared batchId
    /// </summary>
    /// <param name="batchId">number of batch</param>
    /// <returns>empty string, if number egul -1, and converted number in string otherwise</returns>
    public static string GetEventBatchId(int batchId)
    {
        if (batchId == -1)
        {
            return "";
        }
        else
        {
            return batchId.ToString();
        }
    }

    /// <summary>
    /// Generate and return comment to event. 
    /// in case this event is related with task-processing, its text will consist with comment-group text with prefix task id. 
    /// in case this event is related with document-processing, its text will be consino with comment-group text with prefix document id. 
    /// in case this event is related with edit data, its text will be consist with comment-group and data-change text.
    /// </summary>
    public static string GetEventComment(int type, string comment, int docId, int taskId, int sessionId, string details)
    {
        SqlDBManager.EventType eventType = (SqlDBManager.EventType)type;
        if (string.IsNullOrEmpty(comment) == false || string.IsNullOrEmpty(details) == false)
        {
            // dbo.AddEvent1 just copies comment in details, if the first one is empty
            if (string.IsNullOrEmpty(comment))
                comment = details;
            if (eventType == SqlDBManager.EventType.UserAdded || eventType == SqlDBManager.EventType.UserDeleted || eventType == SqlDBManager.EventType.AccessRightsChanged)
            {
                SqlDBManager.CUserInfo[] allUsers = SqlDBManager.GetFullNamesList();
                foreach (SqlDBManager.CUserInfo user in allUsers)
                    comment = comment.Replace(user.Login, user.FullName);
            }
            if (eventType == SqlDBManager.EventType.CreateTask || eventType == SqlDBManager.EventType.GetTask || eventType == SqlDBManager.EventType.ReturnTask
                || eventType == SqlDBManager.EventType.CancelTask || eventType == SqlDBManager.EventType.EndTaskProcessing || eventType == SqlDBManager.EventType.PostponeTask
                || eventType == SqlDBManager.EventType.SendTask)
            {
                comment = string.Format("{0} {1}", string.Format(ResourceHelper.LoadResString("MSG_COMMENT_TASK_ID"), taskId.ToString()), comment);
            }
            return HttpUtility.HtmlEncode(comment);
        }
        else switch (eventType)
            {
                case SqlDBManager.EventType.OpenSession:
                case SqlDBManager.EventType.CloseSession:
                    return string.Format(ResourceHelper.LoadResString("MSG_COMMENT_SESSION_ID"), sessionId.ToString());
                case SqlDBManager.EventType.AddDocument:
                case SqlDBManager.EventType.DeleteDocument:
                case SqlDBManager.EventType.UpdateDocument:
                case SqlDBManager.EventType.RouteDocument:
                    return string.Format("{0} {1}", string.Format(ResourceHelper.LoadResString("MSG_COMMENT_DOCUMENT_ID"), docId.ToString()), HttpUtility.HtmlEncode(details));
                case SqlDBManager.EventType.CreateTask:
                case SqlDBManager.EventType.GetTask:
                case SqlDBManager.EventType.ReturnTask:
                case SqlDBManager.EventType.CancelTask:
                case SqlDBManager.EventType.EndTaskProcessing:
                case SqlDBManager.EventType.PostponeTask:
                case SqlDBManager.EventType.SendTask:
                    return string.Format(ResourceHelper.LoadResString("MSG_COMMENT_TASK_ID"), taskId.ToString());
                case SqlDBManager.EventType.Error:
                case SqlDBManager.EventType.Warning:
                case SqlDBManager.EventType.Information:
                    return HttpUtility.HtmlEncode(details);
                default:
                    return string.Empty;
            }
    }

    /// <summary>
    /// Changes batch's name to "-" if it's first state
    /// </summary>
    public static string GetBatchNameForTask(string taskBatchName, int state)
    {
        if (state == 3) //first state
        {
            return "-";
        }

        return taskBatchName;
    }

    /// <summary>
    /// Changes documents pages count to "-" if it's first state
    /// </summary>
    public static string GetDocPagesCountForTask(int docCount, int pageCount, int state)
    {
        if (state == 3) //first state
        {
            return "-";
        }

        return string.Format("{0}({1})", docCount, pageCount);
    }

    /// <summary>
    /// Restores special symbols after XmlSerializer 
    /// where '<' and '>' are modified by &lt; &gt; respectively
    /// </summary>
    public static string RestoreSpecialSymbols(string text)
    {
        string output = text.Replace("&lt;", "<");
        output = output.Replace("&gt;", ">");
        return output;
    }

    public static void Assert(bool condition, string msgId)
    {
        if (!condition)
        {
            string assertionExceptionMsg = string.Format(ResourceHelper.LoadResString("MSG_INTERNAL_PROGRAM_ERROR"), ResourceHelper.LoadResString(msgId));
            throw new ApplicationException(assertionExceptionMsg);
        }
    }
    public static void Assert(bool condition, string msgId, params object[] parameters)
    {
        if (!condition)
        {
            string userErrorMsg = string.Format(ResourceHelper.LoadResString(msgId), parameters);
            string assertionExceptionMsg = string.Format(ResourceHelper.LoadResString("MSG_INTERNAL_PROGRAM_ERROR"), userErrorMsg);
            throw new ApplicationException(assertionExceptionMsg);
        }
    }

    public static string ConvertDateToSqlFormat(DateTime date)
    {
        return date.Year.ToString() + '-' + date.Month.ToString() + '-' + date.Day.ToString() + ' ' + date.Hour.ToString() + ':' + date.Minute.ToString() + ':' + date.Second.ToString();
    }
    public static string ConvertDateToSqlFormat(string localizedDate)
    {
        if (string.IsNullOrEmpty(localizedDate))
            return localizedDate;
        DateTime date = Convert.ToDateTime(localizedDate);
        return Utility.ConvertDateToSqlFormat(date);
    }

    public static string ConvertDateFromSqlFormat(string sqlDate)
    {
        string[] datePortions = sqlDate.Split(new char[] { '-', ' ', ':' });
        if (datePortions.Length == 6)
        {
            DateTime date = new DateTime(Convert.ToInt32(datePortions[0]), Convert.ToInt32(datePortions[1]), Convert.ToInt32(datePortions[2]), Convert.ToInt32(datePortions[3]), Convert.ToInt32(datePortions[4]), Convert.ToInt32(datePortions[5]));
            return date.ToString();
        }
        else
            return sqlDate;
    }

    /// <summary>
    /// Convert a serialized(formatted to xml string) object back into an object.
    /// Caller must cast T to the original class type.
    /// </summary>
    public static T XmlStringToObject<T>(string xml)
    {
        if (xml == null)
            throw new ArgumentException("Xml is null or empty");
        if (xml == string.Empty)
            return default(T);
        StringReader strReader = new StringReader(xml);
        XmlSerializer xmlSerializer = new XmlSerializer(typeof(T));
        return (T)xmlSerializer.Deserialize(strReader);
    }

    /// <summary>
    /// serializes(formats to xml string) an object.
    /// </summary>
    public static string ObjectToXmlString<T>(T obj)
    {
        if (obj == null)
            throw new ArgumentException("obj is null or empty");
        XmlSerializer xmlSerializer = new XmlSerializer(typeof(T));
        string strOutput = "";
        // Create a new XmlTextWriter to read (encode) data from an
        // in-memory construction set.
        using (StringWriter strWriter = new StringWriter())
        {
            XmlTextWriter writer = new XmlTextWriter(strWriter);
            writer.Formatting = Formatting.None;
            xmlSerializer.Serialize(writer, obj);
            // Convert the ObjectData object to another in-memory
            // representation, as a string value.
            strOutput = strWriter.ToString();
        }
        return strOutput;
    }

    public static void FillAllItemsToolTips(DropDownList ddl)
    {
        FillAllItemsToolTips(ddl, 0);
    }

    /// <summary>
    /// Set tooltip a item of DropDownList that has text length more than maxLenght.
    /// </summary>
    public static void FillAllItemsToolTips(DropDownList ddl, int maxLength)
    {
        foreach (ListItem item in ddl.Items)
        {
            if (item.Text.Length > maxLength)
                item.Attributes.Add("title", item.Text);
        }
    }

    public static void FillAllItemsToolTips(ListBox lbox)
    {
        FillAllItemsToolTips(lbox, 0);
    }

    /// <summary>
    /// Set tooltip a item of ListBox that has text length more than maxLenght.
    /// </summary>
    public static void FillAllItemsToolTips(ListBox lbox, int maxLength)
    {
        foreach (ListItem item in lbox.Items)
        {
            if (item.Text.Length > maxLength)
                item.Attributes.Add("title", item.Text);
        }
    }

    public static DataTable MarkTestProjectInTable(DataTable projectsTable)
    {
        foreach (DataRow row in projectsTable.Rows)
        {
            int flags = Convert.ToInt32(row["Flags"]);
            bool isTestProject = ((flags & 256) == 0) ? false : true;
            if (isTestProject == true)
            {
                row["Name"] = string.Format("{0} {1}", row["Name"], ResourceHelper.LoadResString("MSG_TEST_PROJECT_SUFFIX"));
            }
        }
        projectsTable.AcceptChanges();
        return projectsTable;
    }

    public static string CreateHTMLExceptionDescription(Exception ex)
    {
        StringBuilder msg = new StringBuilder();
        if (string.IsNullOrEmpty(ex.Message) == false)
            msg.Append(string.Format("{0}<br/>", ex.Message));
        if (string.IsNullOrEmpty(ex.Source) == false)
            msg.Append(string.Format("{0}<br/>", ex.Source));
        if (string.IsNullOrEmpty(ex.StackTrace) == false)
            msg.Append(string.Format("{0}<br/>", ex.StackTrace));
        if (ex.InnerException != null)
        {
            if (string.IsNullOrEmpty(ex.InnerException.Message) == false)
                msg.Append(string.Format("{0}<br/>", ex.InnerException.Message));
            if (string.IsNullOrEmpty(ex.InnerException.Source) == false)
                msg.Append(string.Format("{0}<br/>", ex.InnerException.Source));
            if (string.IsNullOrEmpty(ex.InnerException.StackTrace) == false)
                msg.Append(string.Format("{0}<br/>", ex.InnerException.StackTrace));
        }
        return msg.ToString();
    }

    public static string CreateSOAPExceptionDescriptionWOTags(System.Web.Services.Protocols.SoapException ex)
    {
        return ex.Detail.InnerText;
    }

    public static string CreateHTMLExceptionDescriptionWOTags(Exception ex)
    {
        StringBuilder msg = new StringBuilder();
        if (string.IsNullOrEmpty(ex.Message) == false)
            msg.Append(string.Format("{0}", ex.Message));
        if (string.IsNullOrEmpty(ex.Source) == false)
            msg.Append(string.Format("{0}", ex.Source));
        if (string.IsNullOrEmpty(ex.StackTrace) == false)
            msg.Append(string.Format("{0}", ex.StackTrace));
        if (ex.InnerException != null)
        {
            if (string.IsNullOrEmpty(ex.InnerException.Message) == false)
                msg.Append(string.Format("{0}", ex.InnerException.Message));
            if (string.IsNullOrEmpty(ex.InnerException.Source) == false)
                msg.Append(string.Format("{0}", ex.InnerException.Source));
            if (string.IsNullOrEmpty(ex.InnerException.StackTrace) == false)
                msg.Append(string.Format("{0}", ex.InnerException.StackTrace));
        }
        return msg.ToString();
    }
    /// <summary>
    /// This method replaces '\\', '\n', '\r' symbols for computing them with JavaScript.
    /// </summary>
    public static string PrepareTextForJavaScript(string text)
    {
        return text.Replace("\\", "\\\\").Replace("\r", "\\r").Replace("\n", "\\n");
    }

    public static string CreateHTMLExceptionDescription(List<string> errors)
    {
        StringBuilder msg = new StringBuilder();
        foreach (string errMsg in errors)
        {
            msg.Append(string.Format("{0}<br/>", errMsg));
        }
        return msg.ToString();
    }

    public static bool IsIISVersion7orHigh()
    {
        if (HttpContext.Current != null && HttpContext.Current.Request != null)
        {
            string serverSoftware = HttpContext.Current.Request.ServerVariables["SERVER_SOFTWARE"];
            if (string.IsNullOrEmpty(serverSoftware) == false)
            {
                int iVersionStartIndex = serverSoftware.LastIndexOf("/");
                if (iVersionStartIndex > 0)
                {
                    decimal iisVersion = 0;
                    if (decimal.TryParse(serverSoftware.Substring(iVersionStartIndex + 1), out iisVersion) == true)
                    {
                        const decimal iis7VersionNumber = 7.0M;
                        return (iisVersion >= iis7VersionNumber);
                    }
                }
            }
        }
        return true;
    }

    public static bool IsChromeBrowser()
    {
        return GetBrowserName().ToUpper().Contains("Chrome".ToUpper());
    }

    /// <summary>
    /// Return browser name of current user.
    /// </summary>
    public static string GetBrowserName()
    {
        string browserName = "";

        if (HttpContext.Current != null && HttpContext.Current.Request != null)
        {
            browserName = HttpContext.Current.Request.Browser.Browser;
        }

        return browserName;
    }

    public static string GetPasswordHash(string password)
    {
        //get pass in utf-16
        Encoding encoding = Encoding.GetEncoding("UTF-16");
        byte[] passByte = encoding.GetBytes(password);

        var SHA1 = new SHA1CryptoServiceProvider();
        //hash the password
        var hashed = BitConverter.ToString(SHA1.ComputeHash(passByte)).Replace("-", "");

        return hashed;
    }

    /// <summary>
    /// Initialize CurrentUICulture = Configuration.CurrentCulture and CurrentCulture = CurrentUICulture 
    /// (Configuration.CurrentCulture = "zh-CHS" -> CurrentCulture = "zh-CN")
    /// </summary>
    public static void InitializeThreadCulture()
    {
        System.Threading.Thread.CurrentThread.CurrentUICulture = new CultureInfo(Configuration.CurrentCulture);
        string cultureString = Configuration.CurrentCulture;
        if (cultureString == "zh-CHS")
        {
            cultureString = "zh-CN";
        }
        System.Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(cultureString);
    }

    private static string connStringSessionKey = "connStringSessionKey";        
    private static string typeSQLServerKey = "typeSQLServer";        
    private static string currentUserKey = "currentUser";    
    private static string currentUserIdKey = "currentUserId";

    public static void StoreInSessionConnectionAttributes(HttpSessionState session, string connString, int typeSQLServer, string userName, int userId)
    {
        session[connStringSessionKey] = connString;
        session[typeSQLServerKey] = typeSQLServer;
        session[currentUserKey] = userName;
        session[currentUserIdKey] = userId;
    }
    public static string GetFromSessionConnectionString(HttpSessionState session)
    {
        string result = "";
        if (session[connStringSessionKey] != null)
        {
            result = session[connStringSessionKey].ToString();
        }
        return result;
    }
    public static string GetFromSessionCurrentUser(HttpSessionState session)
    {
        string result = "";
        if (session[currentUserKey] != null)
        {
            result = session[currentUserKey].ToString();
        }
        return result;
    }
    public static int GetFromSessionCurrentSQLType(HttpSessionState session)
    {
        int result = 1;
        if (session[typeSQLServerKey] != null)
        {
            result = int.Parse(session[typeSQLServerKey].ToString());
        }
        return result;
    }

    public static int GetFromSessionCurrentUserId(HttpSessionState session)
    {
        int result = -1;
        if (session[currentUserIdKey] != null)
        {
            result = int.Parse(session[currentUserIdKey].ToString());
        }
        return result;
    }

    public static string EncryptAES(string str, string keyCrypt)
    {
        return Convert.ToBase64String(encryptAES(Encoding.UTF8.GetBytes(str), keyCrypt));
    }

    public static string DecryptAES(string str, string keyCrypt)
    {
        string result = null;
        if (str.Length > 0)
        {
            try
            {
                CryptoStream msAES = decryptAES(Convert.FromBase64String(str), keyCrypt);
                StreamReader srAES = new System.IO.StreamReader(msAES);
                result = srAES.ReadToEnd();
                msAES.Close();
                msAES.Dispose();
                srAES.Close();
                srAES.Dispose();
            }
            catch (CryptographicException)
            {
                return null;
            }
        }
        return result;
    }

    private static byte[] encryptAES(byte[] value, string key)
    {
        SymmetricAlgorithm cryptoAlgorithm = Rijndael.Create();
        ICryptoTransform valueEncryptor =
            cryptoAlgorithm.CreateEncryptor(new MD5CryptoServiceProvider().ComputeHash(Encoding.UTF8.GetBytes(key)), new byte[16]);
        MemoryStream inputStream = new MemoryStream();
        CryptoStream encryptStream = new CryptoStream(inputStream, valueEncryptor, CryptoStreamMode.Write);
        encryptStream.Write(value, 0, value.Length);
        encryptStream.FlushFinalBlock();
        byte[] result = inputStream.ToArray();
        encryptStream.Close();
        encryptStream.Dispose();

        encryptStream.Close();
        encryptStream.Dispose();

        valueEncryptor.Dispose();
        return result;
    }

    private static CryptoStream decryptAES(byte[] value, string key)
    {
        SymmetricAlgorithm cryptoAlgorithm = Rijndael.Create();
        ICryptoTransform valueDecryptor =
            cryptoAlgorithm.CreateDecryptor(new MD5CryptoServiceProvider().ComputeHash(Encoding.UTF8.GetBytes(key)), new byte[16]);
        MemoryStream inputStream = new MemoryStream(value);
        return new CryptoStream(inputStream, valueDecryptor, CryptoStreamMode.Read);
    }
}
