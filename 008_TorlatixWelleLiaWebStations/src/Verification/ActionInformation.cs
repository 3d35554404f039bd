/*
 * Holds one immutable record of a document action together with the computer, time and user
 * strings that describe it.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    public class ActionInformation
    {
        private DocumentAction _action;
        private string _computer;
        private string _time;
        private string _user;

        /// <summary>
        /// The three strings are asserted to be non-null; the action itself is stored without a
        /// check, and time is kept as text and never parsed.
        /// </summary>
        public ActionInformation(DocumentAction action, string computer, string time, string user)
        {
            _action = action;
            Assertions.ArgumentNotNull(computer != null);
            _computer = computer;
            Assertions.ArgumentNotNull(time != null);
            _time = time;
            Assertions.ArgumentNotNull(user != null);
            _user = user;
        }

        public DocumentAction Action
        {
            get
            {
                return _action;
            }
        }

        public string Computer
        {
            get
            {
                return _computer;
            }
        }

        public string Time
        {
            get
            {
                return _time;
            }
        }

        public string User
        {
            get
            {
                return _user;
            }
        }
    }
}
