/*
 * Holds the session's login, server, project and authorization settings as static properties, one
 * shared copy for the whole process.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    public class UserProfile
    {
        /// <summary>
        /// Any code can read or overwrite these at any time; nothing here checks their values.
        /// </summary>
        public static string Login { get; set; }
        public static string Password { get; set; }
        public static int UserId { get; set; }
        public static string ApplicationServer { get; set; }
        public static bool UseCustomAuthentication { get; set; }
        public static int ProjectID { get; set; }
        public static string AuthorizationValue { get; set; }
        public static bool UseClientHttp { get; set; }
    }
}
