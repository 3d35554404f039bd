/*
 * Indexes the application-server template list by id for lookups of latest version, display name
 * and downloaded template bodies. The constructor keeps only enabled templates, and narrows them
 * to the given id list when that list is non-empty. Names are recorded for every template,
 * disabled ones included. Bodies are added separately and cached by id.
 */
using System;
using System.Collections.Generic;
using System.Windows.Ink;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServer;

namespace Torlatix.WelleLia.WebStations.TaskView
{
  public class ProjectTemplates
  {
    private Dictionary<int, Template> _templates = new Dictionary<int, Template>();
    private Dictionary<int, string> templateNames = new Dictionary<int, string>();
    private Dictionary<int, Torlatix.WelleLia.WebStations.Verification.DocumentTemplate> _templateBodies =
      new Dictionary<int, Torlatix.WelleLia.WebStations.Verification.DocumentTemplate>();

    public ProjectTemplates( templates templates, templateIds templateIds )
    {
      foreach ( Torlatix.WelleLia.WebStations.Verification.ApplicationServer.Template template in templates )
      {
        if ( !template.IsDisabled )
        {
          if ( ( templateIds == null ) || ( templateIds.Count == 0 ) || ( templateIds.Contains( template.Id ) ) )
          {
            // Dictionary.Add throws on a repeated template id, so the incoming templates must have
            // unique ids; the names dictionary below has the same requirement.
            _templates.Add( template.Id, template );
          }
        }
        templateNames.Add( template.Id, template.Name );
      }
    }

    public IEnumerable<int> TemplateIds
    {
      get
      {
        return ( _templates.Keys );
      }
    }

    public int GetTemplateLatestVersion( int templateId )
    {
      // Throws KeyNotFoundException for an id that was disabled, filtered out or unknown, and
      // IsTemplateVersionLatest behaves the same way.
      return _templates[ templateId ].Version;
    }

    public bool IsTemplateVersionLatest( int templateId, int templateVersion )
    {
     return templateVersion == _templates[templateId].Version;
    }

    public string GetTemplateName( int templateId )
    {
      // Id 0 and unknown ids fall back to the UnprocessedTemplate resource string.
      if ( templateId != 0 && templateNames.ContainsKey( templateId ) )
        return templateNames[ templateId ];
      return Torlatix.WelleLia.WebStations.Verification.StrRes.UnprocessedTemplate;
    }

    public void AddTemplateBody( WebStations.Verification.DocumentTemplate body )
    {
      Torlatix.WelleLia.WebStations.Verification.Assertions.ArgumentNotNull( body != null );
      // The indexer replaces any body already cached under the same id instead of throwing.
      _templateBodies[ body.Id ] = body;
    }

    public WebStations.Verification.DocumentTemplate GetTemplateBody( int templateId )
    {
      WebStations.Verification.DocumentTemplate body;
      if ( _templateBodies.TryGetValue( templateId, out body ) )
        return body;
      return null;
    }
  }
}
