// Part of the application-server stand-in: data classes of API v2's wire format (XmlSerializer, document/literal), as the callers' proxy (011) declares them.
using System;
using System.Xml.Serialization;

namespace AppServer
{
    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class DetailedBatch
    {
        public int Id;
        public string Name;
        public int BatchTypeId;
        public int Priority;
        public string Description;
        [XmlArray(IsNullable = true),      XmlArrayItem(IsNullable = false)] public RegistrationProperty[] Properties;
        public int PropertiesCount;
        public long CreationDate;
        public int DocumentsCount;
        public int PagesCount;
        public int RecognizedSymbolsCount;
        public int VerificationSymbolsCount;
        public int UncertainSymbolsCount;
        public int AssembledDocumentsCount;
        public int RecognizedDocumentsCount;
        public int VerifiedDocumentsCount;
        public int ExportedDocumentsCount;
        public int StageExternalId;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class DetailedBatch2
    {
        public int Id;
        public string Name;
        public int BatchTypeId;
        public int Priority;
        public string Description;
        public bool HasAttachments;
        [XmlArray(IsNullable = true),      XmlArrayItem(IsNullable = false)] public RegistrationProperty[] Properties;
        public int PropertiesCount;
        public long CreationDate;
        public int DocumentsCount;
        public int PagesCount;
        public int RecognizedSymbolsCount;
        public int VerificationSymbolsCount;
        public int UncertainSymbolsCount;
        public int AssembledDocumentsCount;
        public int RecognizedDocumentsCount;
        public int VerifiedDocumentsCount;
        public int ExportedDocumentsCount;
        public int StageExternalId;
        public string ErrorText;
        public int OwnerId;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class DocumentEx
    {
        public int Id;
        [XmlArray(IsNullable = true),      XmlArrayItem(IsNullable = false)] public Page[] Pages;
        public int PageCount;
        public bool IsProcessed;
        public bool HasProcessingErrors;
        public bool HasDocumentErrors;
        public string ErrorText;
        public string ExternalId;
        [XmlArray(IsNullable = true),      XmlArrayItem(IsNullable = false)] public RegistrationProperty[] Properties;
        public int PropertiesCount;
        public int Priority;
        public int FileVersion;
        public int OwnerId;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class LogRecord
    {
        public int SessionId;
        public string MachineId;
        public int RoleId;
        public int TaskId;
        public int ProjectId;
        public int BatchId;
        public int DocumentId;
        public int PageId;
        public string Comment;
        public string Details;
        public long Time;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Page
    {
        public int Id;
        public string SourceFileName;
        public int SourcePageNumber;
        public string ErrorText;
        public int FileVersion;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Page2
    {
        public int Id;
        public int PageIndex;
        public string SourceFileName;
        public int SourcePageNumber;
        public int SourceType;
        public string SourceDetails;
        public string Comment;
        public string ErrorText;
        public string ExternalId;
        public bool HasAttachments;
        public int UncertainSymbols;
        public int VerificationSymbols;
        public int TotalSymbols;
        public int FileVersion;
        public int Flags;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class PageEx
    {
        public int Id;
        public string SourceFileName;
        public int SourcePageNumber;
        public string ErrorText;
        public string ExternalId;
        public string SourceDetails;
        public int PreviousPageId;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Document2
    {
        public int Id;
        public int BatchId;
        public int DocIndex;
        [XmlArrayItemAttribute(IsNullable = false),           XmlArrayAttribute(IsNullable = true)] public Page2[] Pages;
        public int PageCount;
        public bool IsProcessed;
        public bool HasProcessingErrors;
        public bool HasDocumentErrors;
        public string ErrorText;
        public string ExternalId;
        [XmlArrayAttribute(IsNullable = true),           XmlArrayItemAttribute(IsNullable = false)] public RegistrationProperty[] Properties;
        public int PropertiesCount;
        public int Priority;
        public int FileVersion;
        public int OwnerId;
        public int StageExternalId;
        public int TaskId;
        public int UncertainSymbols;
        public int VerificationSymbols;
        public int TotalSymbols;
        public bool HasErrors;
        public bool HasWarnings;
        public bool HasAssemblingErrors;
        public bool HasAttachments;
        public int Flags;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Document
    {
        public int Id;
        [XmlArrayAttribute(IsNullable = true),           XmlArrayItemAttribute(IsNullable = false)] public Page[] Pages;
        public int PageCount;
        public bool IsProcessed;
        public bool HasProcessingErrors;
        public bool HasDocumentErrors;
        public string ErrorText;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class File
    {
        public string Name;
        [XmlElementAttribute(DataType="base64Binary")] public byte[] Bytes;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Batch
    {
        public int Id;
        public string Name;
        public int BatchTypeId;
        public int Priority;
        public string Description;
        [XmlArrayItemAttribute(IsNullable = false),           XmlArrayAttribute(IsNullable = true)] public RegistrationProperty[] Properties;
        public int PropertiesCount;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class BatchTypeIdentity
    {
        public int Id;
        public int ProjectId;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class RegistrationPropertyDef
    {
        public int Id;
        public string Name;
        public bool IsRequired;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class BatchType
    {
        public int Id;
        public string Name;
        public string Description;
        [XmlArrayItemAttribute(IsNullable = false),           XmlArrayAttribute(IsNullable = true)] public RegistrationPropertyDef[] PropertyDefs;
        public int PropertyDefsCount;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Template
    {
        public int Id;
        public string Name;
        public int Version;
        public bool IsDisabled;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class ProcessingStageExt
    {
        public int Id;
        public int ExternalId;
        public int ProjectId;
        public int BatchTypeId;
        public int Type;
        public string Name;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class ProcessingStage
    {
        public int Id;
        public int ProjectId;
        public int BatchTypeId;
        public int Type;
        public string Name;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Project
    {
        public int Id;
        public string Name;
        public string Guid;
        public bool IsTestProject;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Role
    {
        public int Id;
        public int Type;
        public string Name;
        public int ProjectId;
        public int Attributes;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class UserStatistics
    {
        public int BatchesCount;
        public int DocumentsCount;
        public int PagesCount;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class TaskListExt
    {
        [XmlArrayAttribute(IsNullable = true),           XmlArrayItemAttribute(IsNullable = false)] public TaskExt[] Tasks;
        public int TasksCount;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class TaskExt
    {
        public int Id;
        public int ProjectId;
        public int BatchId;
        public int Priority;
        public uint Status;
        public long CreationTime;
        public long ModificationTime;
        public string Comment;
        public int StageType;
        public int UserId;
        public int Flags;
        public int CreatorId;
        public string BatchName;
        public int StageExternalId;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Queue
    {
        public string Name;
        public int StageType;
        public int TasksCount;
        public int UserTasksCount;
        public int PostponedTaskCount;
        public bool IsEnabled;
        public int Id;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class RegistrationProperty
    {
        public string Name;
        public string Value;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class ServerRequest
    {
        public int Id;
        public int BatchId;
        public int TaskId;
        public int SessionId;
        public int Status;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class Task
    {
        public int Id;
        public int ProjectId;
        public int BatchId;
        public int Priority;
        public uint Status;
        public long CreationTime;
        public long ModificationTime;
        public string Comment;
        public int StageType;
        public int UserId;
        public int Flags;
        public int CreatorId;
        public string BatchName;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class TaskDocument
    {
        public int BatchId;
        public int DocumentId;
        public string TemplateName;
        public int ProcessingStageType;
        public int UncertainSymbols;
        public int VerificationSymbols;
        public int TotalSymbols;
        public string Comment;
        public string ExternalId;
        public int Priority;
        public bool HasErrors;
        public bool HasWarnings;
        public bool HasAssemblingErrors;
        public int Flags;
        [XmlArray(IsNullable = true),      XmlArrayItem(IsNullable = false)] public TaskPage[] Pages;
        public int PagesCount;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class TaskDocumentList
    {
        [XmlArray(IsNullable = true),      XmlArrayItem(IsNullable = false)] public TaskDocument[] Documents;
        public int DocumentsCount;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class TaskList
    {
        [XmlArray(IsNullable = true),      XmlArrayItem(IsNullable = false)] public Task[] Tasks;
        public int TasksCount;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class TaskPage
    {
        public int PageId;
        public int UncertainSymbols;
        public int VerificationSymbols;
        public int TotalSymbols;
        public string Comment;
        public string ImageFileName;
        public string ImageSourceDetails;
        public int ImageSourcePageNumber;
        public int ImageSourceType;
        public int Flags;
        public int Version;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class TicketInfo
    {
        public int TicketId;
        public string LicenseNumber;
        public int StationType;
        public long ExpirationDate;
        public long ExpirationPeriod;
        public uint AvailableModules;
        public int IssuedForSessionId;
        public string Signature;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class UserList
    {
        [XmlArray(IsNullable = true),      XmlArrayItem(IsNullable = false)] public User[] Users;
        public int UsersCount;
    }

    [XmlType(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    public class User
    {
        public int Id;
        public string Name;
        public string FullName;
    }

}
