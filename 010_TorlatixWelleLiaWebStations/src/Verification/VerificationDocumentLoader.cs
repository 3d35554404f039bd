/*
 * Loads a verification document through a chain of asynchronous steps and reports the result once
 * through DocumentLoaded, with a null error on success. Load fetches the document XML, and its
 * header decides whether a template is needed. A template comes from the one passed in if it
 * matches, else from isolated storage, else from the server, and then invoice settings, page
 * images, localization and form layout follow before the document is built. _header, _parser and
 * _template are set by early steps and read by later ones, so the steps only work in this order.
 * XML taken from the server is cached under a directory for the current database.
 */
using System;
using System.IO;
using System.IO.IsolatedStorage;
using System.Linq;
using System.Threading;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class VerificationDocumentLoader
  {
    private readonly bool _loadAsPartOfTask;

    private DocumentTemplate _template;
    private DocumentInformation _information;
    private DocumentHeader _header;
    private DocumentXmlParser _parser;
    private UnprocessedVerificationDocument _unprocessedDocument;
    private VerificationDocument _document;
    private XDocument _documentXml;

    public VerificationDocumentLoader(DocumentInformation information, bool loadAsPartOfTask, DocumentTemplate oldTemplate)
    {
      Assertions.ArgumentNotNull(information != null);

      _information = information;
      _loadAsPartOfTask = loadAsPartOfTask;
      _template = oldTemplate;
    }

    public void Load()
    {
      try
      {
        // As part of a task, version 1 and the task id are requested; otherwise the stored
        // document version and task id -1.
        var fileArgs = FileServiceRequestArguments.CreateForLoadDocument(new Uri(_information.ApplicationServerUrl),
                                                                         _information.SessionId,
                                                                         _information.ProjectId,
                                                                         _information.BatchId,
                                                                         _information.DocumentId,
                                                                         _loadAsPartOfTask ? 1 : _information.DocumentVersion,
                                                                         _loadAsPartOfTask ? _information.TaskId : -1);
        var fileRequest = new FileServiceRequest(fileArgs);
        fileRequest.DocumentLoaded += documentXmlLoaded;
        fileRequest.DoRequest();
      }
      catch (Exception exception)
      {
        // Setup failures are reported through the event before Load returns, so handlers must be
        // attached before calling it.
        raiseDocumentLoaded(exception);
      }
    }

    public event EventHandler<RequestCompletedEventArgs> DocumentLoaded;

    public UnprocessedVerificationDocument UnprocessedDocument
    {
      get { return _unprocessedDocument; }
    }

    public VerificationDocument Document
    {
      get { return _document; }
    }

    private void raiseDocumentLoaded(Exception error)
    {
      if (DocumentLoaded != null)
      {
        DocumentLoaded(this, new RequestCompletedEventArgs(error));
      }
    }

    private void documentXmlLoaded(object sender, XmlFileLoadedEventArgs e)
    {
      if (!e.IsSuccessful)
      {
        raiseDocumentLoaded(e.Error);
        return;
      }

      try
      {
        _parser = new DocumentXmlParser(e.FileXml);
        _documentXml = e.FileXml;
        _header = _parser.CreateHeader();
        // A template id of zero or less builds the document without a template, dropping any
        // template passed to the constructor.
        if (_header.TemplateId > 0)
        {
          loadDocumentTemplate();
        }
        else
        {
          _template = null;
          createDocument();
        }
      }
      catch (Exception exception)
      {
        raiseDocumentLoaded(exception);
      }
    }

    private void createUnprocessedDocument()
    {
      _unprocessedDocument = new UnprocessedVerificationDocument(_information, _parser);
      raiseDocumentLoaded(null);
    }

    private void loadDocumentTemplate()
    {
      // A passed-in template is reused only when name, id and version all match; this path skips
      // invoice settings, page images, localization and form layout.
      if (_template != null && _template.Name == _header.TemplateName && _template.Id == _header.TemplateId && _template.Version == _header.TemplateVersion)
      {
        createDocument();
        return;
      }

      // A cached copy goes through the same handler as a server reply, with no error, so both
      // sources share one parsing path.
      var templateXml = loadTemplateXmlFromIsolatedStorage(NonLocalizedStrings.TemplateDirectory);
      if (templateXml != null)
      {
        templateXmlLoaded(null, new XmlFileLoadedEventArgs(templateXml, null));
        return;
      }

      var fileArgs = FileServiceRequestArguments.CreateForLoadTemplate(new Uri(_information.ApplicationServerUrl),
                                                                       _information.SessionId,
                                                                       _information.ProjectId,
                                                                       _header.TemplateId,
                                                                       _header.TemplateVersion);
      var fileRequest = new FileServiceRequest(fileArgs);
      fileRequest.TemplateLoaded += templateXmlLoaded;
      fileRequest.DoRequest();
    }

    private void createDocument()
    {
      try
      {
        _document = new VerificationDocument(_information, _template, _parser, _documentXml);
      }
      catch (Exception exception)
      {
        raiseDocumentLoaded(exception);
        return;
      }
      raiseDocumentLoaded(null);
    }

    /// <summary>
    /// The file sits at rootDir/DatabaseGuid/name, with the name formatted from project id,
    /// template id and template version. Any failure is logged and null returned, which makes the
    /// caller fall back to the server.
    /// </summary>
    private XDocument loadTemplateXmlFromIsolatedStorage(string rootDir)
    {
      try
      {
        using (var isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication())
        {
          string path = combinePath(rootDir, _information.DatabaseGuid, string.Format(NonLocalizedStrings.TemplateNameFormat,
                                                                                      _information.ProjectId, _header.TemplateId, _header.TemplateVersion));
          if (!isolatedStorage.FileExists(path))
            return null;
          using (var stream = isolatedStorage.OpenFile(path, FileMode.Open, FileAccess.Read))
          using (var reader = new StreamReader(stream))
          {
            return XDocument.Load(reader);
          }
        }
      }
      catch (Exception exception)
      {
        ApplicationLogger.WriteExceptionToLog(exception);
        return null;
      }
    }

    /// <summary>
    /// Both overloads build the path from format strings, so the separator is whatever those
    /// formats hold.
    /// </summary>
    public static string combinePath(string part1, string part2)
    {
      return string.Format(NonLocalizedStrings.Path2Format, part1, part2);
    }

    public static string combinePath(string part1, string part2, string part3)
    {
      return string.Format(NonLocalizedStrings.Path3Format, part1, part2, part3);
    }

    private void templateXmlLoaded(object sender, XmlFileLoadedEventArgs e)
    {
      if (!e.IsSuccessful)
      {
        raiseDocumentLoaded(e.Error);
        return;
      }

      try
      {
        // Saving comes first; its own failures are only logged, so they never stop the load.
        saveTemplateXmlToIsolatedStorage(e.FileXml, NonLocalizedStrings.TemplateDirectory);

        var parser = new TemplateXmlParser(e.FileXml);
        _template = new DocumentTemplate(_header.TemplateId, _header.TemplateVersion, parser.GetTemplateName(),
                                         parser.GetMinAnnexCount(), parser.GetMaxAnnexCount(),
                                         parser.CreateTemplateSections(),
                                         parser.CreateTemplateFont(false), parser.CreateTemplateFont(true),
                                         parser.GetIdForDBCaches(), parser.GetVersionForDBCaches());
        // The template must exist before this call, since every later step reads _template.
        loadInvoiceSettings();
      }
      catch (Exception exception)
      {
        raiseDocumentLoaded(exception);
      }
    }

    public void loadInvoiceSettings()
    {
      var fileArgs = FileServiceRequestArguments.CreateForLoadInvoiceSettings(new Uri(_information.ApplicationServerUrl),
                                                                              _information.SessionId,
                                                                              _information.ProjectId,
                                                                              _header.TemplateId, 0);
      var fileRequest = new FileServiceRequest(fileArgs);
      fileRequest.InvoiceSettingsLoaded += invoiceSettingsLoaded;
      fileRequest.DoRequest();
    }

    private void invoiceSettingsLoaded(object sender, XmlFileLoadedEventArgs e)
    {
      try
      {
        // Invoice settings are optional: a failed request or empty reply leaves the property as it
        // was and loading goes on.
        if (e.IsSuccessful && e.FileXml != null)
        {
          _template.InvoiceSettings = e.FileXml;
        }

        // When App.PageImages already marks this template as processed, the page requests are
        // skipped.
        if (App.PageImages.IsTemplateImagesProcessed(_header.TemplateId))
        {
          loadLocalization();
        }
        else
        {
          loadTemplatePages();
        }
      }
      catch (Exception exception)
      {
        raiseDocumentLoaded(exception);
      }
    }

    private void loadTemplatePages()
    {
      // Page fetching starts at page 0 of the first section; each reply comes back to
      // templatePageLoaded, which asks for the next page.
      var fileArgs = FileServiceRequestArguments.CreateForLoadTemplatePage(new Uri(_information.ApplicationServerUrl),
                                                                           _information.SessionId,
                                                                           _information.ProjectId,
                                                                           _header.TemplateId,
                                                                           _header.TemplateVersion,
                                                                           _template.Sections.First().Id, 0);
      var fileRequest = new FileServiceRequest(fileArgs);
      fileRequest.TemplatePageLoaded += templatePageLoaded;
      fileRequest.DoRequest();

    }

    private void templatePageLoaded(object sender, PageImageLoadedEventArgs e)
    {
      // The template is marked processed at the first reply, before its remaining pages have
      // arrived.
      App.PageImages.SetTemplateImagesProcessed(e.TemplateId);
      FileServiceRequestArguments fileArgs = null;
      // An image means the section has more pages, so the next index is requested. A null image
      // ends the section, and the loop requests page 0 of the section after e.SectionId. With
      // sections A and B: A0, A1 images, A2 null, then B0 image, B1 null leaves fileArgs null and
      // moves on to localization.
      if (e.PageImage != null)
      {
        fileArgs = FileServiceRequestArguments.CreateForLoadTemplatePage(new Uri(_information.ApplicationServerUrl),
                                                                           _information.SessionId,
                                                                           _information.ProjectId,
                                                                           _header.TemplateId,
                                                                           _header.TemplateVersion,
                                                                           e.SectionId, e.PageIndex + 1);
      }
      else
      {
        bool needReload = false;
        foreach (var section in _template.Sections)
        {
          if (needReload)
          {
            fileArgs = FileServiceRequestArguments.CreateForLoadTemplatePage(new Uri(_information.ApplicationServerUrl),
                                                                             _information.SessionId,
                                                                             _information.ProjectId,
                                                                             _header.TemplateId,
                                                                             _header.TemplateVersion,
                                                                             section.Id, 0);
            break;
          }
          if (section.Id == e.SectionId)
          {
            needReload = true;
          }
        }
      }

      if (fileArgs != null)
      {
          var fileRequest = new FileServiceRequest(fileArgs);
          fileRequest.TemplatePageLoaded += templatePageLoaded;
          fileRequest.DoRequest();
      }
      else
      {
          loadLocalization();
      }
    }

    private void loadLocalization()
    {
      // The cache directory carries the two-letter UI language, so each language is stored
      // separately, for example with suffix _de under German.
      var templateXml = loadTemplateXmlFromIsolatedStorage(NonLocalizedStrings.LocalizationDirectory + "_" + Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName);
      if (templateXml != null)
      {
        localizationXmlLoaded(null, new XmlFileLoadedEventArgs(templateXml, null));
        return;
      }

      var fileArgs = FileServiceRequestArguments.CreateForLoadLocalization(new Uri(_information.ApplicationServerUrl),
                                                                       _information.SessionId,
                                                                       _information.ProjectId,
                                                                       _header.TemplateId,
                                                                       _header.TemplateVersion);
      var fileRequest = new FileServiceRequest(fileArgs);
      // The localization reply arrives through the same TemplateLoaded event as a template.
      fileRequest.TemplateLoaded += localizationXmlLoaded;
      fileRequest.DoRequest();
    }


    private void localizationXmlLoaded(object sender, XmlFileLoadedEventArgs e)
    {
      // Localization is optional: a failed request and any exception in applying or saving it are
      // dropped, and loading still moves on to the form layout.
      if (e.IsSuccessful && e.FileXml != null)
      {
        try
        {
          _template.SetLocalization(e.FileXml);
          saveTemplateXmlToIsolatedStorage(e.FileXml, NonLocalizedStrings.LocalizationDirectory + "_" + Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName);
        }
        catch (Exception)
        {
        }
      }

      loadFormLayout();
    }

    private void loadFormLayout()
    {
      // Without custom layouts the handler gets a null document, which leads straight to
      // createDocument.
      if (!App.GeneralInformation.ShouldUseCustomFormLayout)
      {
        formLayoutXmlLoaded(null, new XmlFileLoadedEventArgs(null, null));
        return;
      }

      var templateXml = loadTemplateXmlFromIsolatedStorage(NonLocalizedStrings.FormLayoutDirectory);
      if (templateXml != null)
      {
        formLayoutXmlLoaded(null, new XmlFileLoadedEventArgs(templateXml, null));
        return;
      }

      var fileArgs = FileServiceRequestArguments.CreateForLoadFormLayout(new Uri(_information.ApplicationServerUrl),
                                                                       _information.SessionId,
                                                                       _information.ProjectId,
                                                                       _header.TemplateId,
                                                                       _header.TemplateVersion);
      var fileRequest = new FileServiceRequest(fileArgs);
      fileRequest.TemplateLoaded += formLayoutXmlLoaded;
      fileRequest.DoRequest();
    }


    private void formLayoutXmlLoaded(object sender, XmlFileLoadedEventArgs e)
    {
      // As with localization, layout failures are ignored and the document is built either way.
      if (e.IsSuccessful && e.FileXml != null)
      {
        try
        {
          _template.FormLayoutXml = e.FileXml;
          saveTemplateXmlToIsolatedStorage(e.FileXml, NonLocalizedStrings.FormLayoutDirectory);
        }
        catch (Exception)
        {
        }
      }

      // Every successful template path ends here, so DocumentLoaded is raised once per load.
      createDocument();
    }

    private void saveTemplateXmlToIsolatedStorage(XDocument templateXml, string rootDir)
    {
      try
      {
        using (var isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication())
        {
          // The root must exist before its subdirectories are listed, and the purge must come
          // before the write so the new file isn't deleted.
          createRootTemplateDirectory(isolatedStorage, rootDir);
          deleteUnnecessaryTemplates(isolatedStorage, rootDir);
          createTemplateXmlFile(isolatedStorage, templateXml, rootDir);
        }
      }
      catch (Exception exception)
      {
        ApplicationLogger.WriteExceptionToLog(exception);
      }
    }

    private static void createRootTemplateDirectory(IsolatedStorageFile isolatedStorage, string rootDir)
    {
      if (!isolatedStorage.DirectoryExists(rootDir))
      {
        isolatedStorage.CreateDirectory(rootDir);
      }
    }

    /// <summary>
    /// If the current DatabaseGuid has no directory yet, every subdirectory of the root and the
    /// files in it are deleted before it is created, so each root holds one database's files. A
    /// root with directory A, loaded under database B, ends with only B.
    /// </summary>
    private void deleteUnnecessaryTemplates(IsolatedStorageFile isolatedStorage, string rootDir)
    {
      string templatesDir = combinePath(rootDir, _information.DatabaseGuid);
      if (!isolatedStorage.DirectoryExists(templatesDir))
      {
        string[] directories = isolatedStorage.GetDirectoryNames(combinePath(rootDir, "*"));
        foreach (string directoryName in directories)
        {
          string directoryPath = combinePath(rootDir, directoryName);
          string[] filesInDirectory = isolatedStorage.GetFileNames(combinePath(directoryPath, "*"));
          foreach (string fileName in filesInDirectory)
          {
            string filePath = combinePath(directoryPath, fileName);
            isolatedStorage.DeleteFile(filePath);
          }
          isolatedStorage.DeleteDirectory(directoryPath);
        }
        isolatedStorage.CreateDirectory(templatesDir);
      }
    }

    private void createTemplateXmlFile(IsolatedStorageFile isolatedStorage, XDocument templateXml, string rootDir)
    {
      string path = combinePath(rootDir, _information.DatabaseGuid, string.Format(NonLocalizedStrings.TemplateNameFormat,
                                                                         _information.ProjectId, _header.TemplateId, _header.TemplateVersion));
      // Existing files are left alone, so a copy read back from the cache is not rewritten; a new
      // template version gets a new name and file.
      if (!isolatedStorage.FileExists(path))
      {
        using (var stream = isolatedStorage.CreateFile(path))
        using (var writer = new StreamWriter(stream))
        {
          templateXml.Save(writer);
        }
      }
    }


  }
}
