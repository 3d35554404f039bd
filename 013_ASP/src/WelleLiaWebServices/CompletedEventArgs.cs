using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;

namespace WelleLiaWebServices
{
    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetCurrentUserRolesCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetCurrentUserRolesCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public int[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetServerDrivesInfoCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetServerDrivesInfoCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public DriveInfo[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (DriveInfo[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetFileStorageInfoCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetFileStorageInfoCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public DriveInfo Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (DriveInfo)results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetLicenseParametersCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetLicenseParametersCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public LicenseInfo Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (LicenseInfo)results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetTicketsCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetTicketsCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public TicketInfo[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (TicketInfo[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetBLOBCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetBLOBCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public byte[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (byte[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetStatisticsCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetStatisticsCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public MethodStatistics[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (MethodStatistics[])results[0];
            }
        }

        public int processId
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[1];
            }
        }

        public int threadId
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[2];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetWorkstationTypesCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetWorkstationTypesCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public WorkstationTypeInfo[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (WorkstationTypeInfo[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class AddWorkstationTypeCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal AddWorkstationTypeCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public int Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class AddRoleCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal AddRoleCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public int Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetDBCachesCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetDBCachesCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public DBCacheInfo[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (DBCacheInfo[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class RebuildDBCacheCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal RebuildDBCacheCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public int Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class DBCacheLookupCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal DBCacheLookupCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public SearchResultRow[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (SearchResultRow[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetVersionExWCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetVersionExWCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public int Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[0];
            }
        }

        public int compatabilityVersion
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[1];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class CreateRequestCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal CreateRequestCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public int Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetRequestStatusCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetRequestStatusCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public int Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (int)results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetMessagesToSendCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetMessagesToSendCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public MessageInfo[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (MessageInfo[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetMailingListCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetMailingListCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public string[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (string[])results[0];
            }
        }
    }

    [DesignerCategory("code")]
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    [DebuggerStepThrough]
    public class GetMessageTypesCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal GetMessageTypesCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public MessageType[] Result
        {
            get
            {
                RaiseExceptionIfNecessary();
                return (MessageType[])results[0];
            }
        }
    }
}
