/*
 * Keeps the project's usable templates, their display names and any loaded template bodies, all
 * keyed by template id. The constructor filters the incoming `templates` once: only enabled
 * templates that pass the optional id filter enter `_templates`, and these drive `TemplateIds` and
 * the version checks. Every template's name is recorded regardless, so `GetTemplateName` still
 * resolves disabled or filtered-out ids. Bodies arrive later through `AddTemplateBody` and are
 * read with `GetTemplateBody`.
 */
using System;
using System.Collections.Generic;

using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.TaskView
{
  public class ProjectTemplates
  {
    public ProjectTemplates(templates templates, templateIds templateIds)
    {
      foreach (Template t in templates)
      {
        // A null or empty `templateIds` means no filter. For example, with filter {5}, enabled
        // template 7 gets a name entry but is left out of `_templates`.
        if (t.IsDisabled == false
          && (templateIds == null || templateIds.Count == 0 || templateIds.Contains(t.Id)))
        {
          _templates.Add(t.Id, t);
        }
        // `Dictionary.Add` throws on a duplicate key, so two templates with the same id make the
        // constructor fail.
        templateNames.Add(t.Id, t.Name);
      }
    }

    public IEnumerable<int> TemplateIds
    {
      get { return _templates.Keys; }
    }

    /// <summary>
    /// Throws `KeyNotFoundException` for an id that was disabled or filtered out, because only
    /// `_templates` is consulted.
    /// </summary>
    public int GetTemplateLatestVersion(int templateId)
    {
      return _templates[templateId].Version;
    }

    public bool IsTemplateVersionLatest(int templateId, int templateVersion)
    {
      return templateVersion == _templates[templateId].Version;
    }

    public string GetTemplateName(int templateId)
    {
      // Id 0 and unknown ids both fall back to the localized unprocessed-template text.
      if (templateId != 0 && templateNames.ContainsKey(templateId))
      {
        return templateNames[templateId];
      }
      return StrRes.UnprocessedTemplate;
    }

    public void AddTemplateBody(DocumentTemplate body)
    {
      Assertions.ArgumentNotNull(body != null);
      // The indexer rather than `Add` is used, so adding a body again for the same id replaces the
      // earlier one.
      _templateBodies[body.Id] = body;
    }

    public DocumentTemplate GetTemplateBody(int templateId)
    {
      DocumentTemplate template;
      if (_templateBodies.TryGetValue(templateId, out template))
      {
        return template;
      }
      return null;
    }

    private Dictionary<int, Template> _templates = new Dictionary<int, Template>();
    private Dictionary<int, string> templateNames = new Dictionary<int, string>();
    private Dictionary<int, DocumentTemplate> _templateBodies = new Dictionary<int, DocumentTemplate>();
  }
}
