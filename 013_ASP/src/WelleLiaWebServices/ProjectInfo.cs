/*
 * Plain data holder for one project, with settable properties and no logic, sent to and returned
 * by the project SOAP operations; XmlSerializer maps each public property to an XML element of the
 * same name.
 */
using System;

namespace WelleLiaWebServices
{
    public class ProjectInfo
    {
        public int ProjectId { get; set; }
        public String ProjectName { get; set; }
        public String Description { get; set; }
        public String ProjectGuid { get; set; }
        public bool ModifyNewFields { get; set; }
        public bool ParticipateInUserStatistics { get; set; }
        public int UsersCanHaveSeveralBatches { get; set; }
        public bool IncomingFilesRestriction { get; set; }

        public String IncomingFilesMask { get; set; }

        public int ModifyGroupId { get; set; }
        public int ViewGroupId { get; set; }

        public String ModifyGroupName { get; set; }
        public String ViewGroupName { get; set; }
    }
}
