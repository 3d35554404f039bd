/*
 * Value type carrying a project's Id, Guid, name and test flag.
 */
using System;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public struct ProjectInformation
  {
    public ProjectInformation(int id, Guid uniqueId, String name, Boolean isTestProject)
      : this()
    {
      Id = id;
      UniqueId = uniqueId;
      Name = name;
      IsTestProject = isTestProject;
    }

    public Int32 Id { get; set; }
    public Guid UniqueId { get; set; }
    public String Name { get; set; }

    public Boolean IsTestProject { get; set; }
  }
}
