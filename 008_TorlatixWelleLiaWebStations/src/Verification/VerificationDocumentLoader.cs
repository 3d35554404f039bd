/*
 * Loads a verification document and its template through a chain of asynchronous file-service
 * requests, where each completion handler starts the next step. The order is: document XML and
 * header, then the template, then invoice settings, then template page images if not yet
 * processed, then localization, then form layout, and finally building the VerificationDocument.
 * The template is reused when the old one matches the header; otherwise it comes from isolated
 * storage or the server. Results and failures surface through DocumentLoaded, whose args carry the
 * error or null. Template, localization and layout XML are cached in isolated storage under a
 * database-guid folder.
 */
using System;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Xml.Linq;
using System.IO.IsolatedStorage;
using System.Threading;
using System.IO;
using Torlatix.WelleLia.WebStations.Verification.Resources;


namespace Torlatix.WelleLia.WebStations.Verification
{
	public class VerificationDocumentLoader
	{
		/// <summary>
		/// In task mode the request asks for version 1 with the task id; otherwise it asks for the
		/// document's own version with task id -1.
		/// </summary>
		private bool _loadAsPartOfTask;
		/// <summary>
		/// Starts as the template passed in. It is reused when it matches the header, replaced by a
		/// newly parsed one, or cleared when the document has no template.
		/// </summary>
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
				FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadDocument(
					new Uri(_information.ApplicationServerUrl), 
					_information.SessionId, 
					_information.ProjectId, 
					_information.BatchId, 
					_information.DocumentId, 
					_loadAsPartOfTask ? 1 : _information.DocumentVersion, 
					_loadAsPartOfTask ? _information.TaskId : -1);
				FileServiceRequest service = new FileServiceRequest(arguments);
				service.DocumentLoaded += new EventHandler<XmlFileLoadedEventArgs>(documentXmlLoaded);
				service.DoRequest();
			}
			catch (Exception error)
			{
				// Failures while building or sending the request are reported through the same
				// event as asynchronous errors.
				raiseDocumentLoaded(error);
			}
		}

		public event EventHandler<RequestCompletedEventArgs> DocumentLoaded;

		public bool IsDocumentUnprocessed
		{
			get { return false; }
		}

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
				// A template id of 0 or less means no template. The document is then built at once
				// with a null template and none of the template steps run.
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
			catch (Exception ex)
			{
				raiseDocumentLoaded(ex);
			}
		}

		private void createUnprocessedDocument()
		{
			_unprocessedDocument = new UnprocessedVerificationDocument(_information, _parser);
			raiseDocumentLoaded(null);
		}

		private void loadDocumentTemplate()
		{
			// All four values (name, id and version shown) must match for reuse. The reuse path
			// builds the document at once, skipping invoice settings, page images, localization
			// and layout loading.
			if (_template != null && _template.Name == _header.TemplateName && 
				_template.Id == _header.TemplateId && _template.Version == _header.TemplateVersion)
			{
				createDocument();
				return;
			}

			XDocument documentXml = loadTemplateXmlFromIsolatedStorage(NonLocalizedStrings.TemplateDirectory);
			if (documentXml != null)
			{
				// A cached template goes through the same handler as a server reply, with a null
				// sender. Its re-save is a no-op because existing cache files are not overwritten.
				templateXmlLoaded(null, new XmlFileLoadedEventArgs(documentXml, null));
				return;
			}

			FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadTemplate(
					new Uri(_information.ApplicationServerUrl),
					_information.SessionId,
					_information.ProjectId,
					_information.BatchId,
					_header.TemplateId,
					_header.TemplateVersion);
			FileServiceRequest service = new FileServiceRequest(arguments);
			service.TemplateLoaded += new EventHandler<XmlFileLoadedEventArgs>(templateXmlLoaded);
			service.DoRequest();
		}

		/// <summary>
		/// Ends the chain: construction errors are reported as the load error, and success raises
		/// the event with a null error.
		/// </summary>
		private void createDocument()
		{
			try
			{
				_document = new VerificationDocument(_information, _template, _parser, _documentXml);
			}
			catch (Exception ex)
			{
				raiseDocumentLoaded(ex);
				return;
			}
			raiseDocumentLoaded(null);
		}

		/// <summary>
		/// Returns null when the file is absent or when reading or parsing fails (failures are
		/// logged). Callers treat null as a cache miss and fall back to the server.
		/// </summary>
		private XDocument loadTemplateXmlFromIsolatedStorage(string rootDir)
		{
			try
			{
				using (IsolatedStorageFile isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					// The path is rootDir, then database guid, then a file name built from project
					// id, template id and template version. createTemplateXmlFile builds the same
					// path, so saves and loads line up, and each root directory keeps its own copy
					// per template version.
					string path = combinePath(rootDir,
											  _information.DatabaseGuid,
											  string.Format(NonLocalizedStrings.TemplateNameFormat,
															_information.ProjectId, _header.TemplateId, _header.TemplateVersion));

					if (!isolatedStorage.FileExists(path))
						return null;

					using (IsolatedStorageFileStream fileStream = isolatedStorage.OpenFile(path, FileMode.Open, FileAccess.Read))
					{
						using (StreamReader streamReader = new StreamReader(fileStream))
						{
							return XDocument.Load(streamReader);
						}
					}
				}
			}
			catch (Exception ex)
			{
				ApplicationLogger.WriteExceptionToLog(ex);
				return null;
			}
		}

		/// <summary>
		/// Joins parts with format strings from NonLocalizedStrings. It is also used with "*" to
		/// build search patterns.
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
				// The cache is saved before parsing. Save failures are logged and swallowed, so
				// they never stop the load.
				saveTemplateXmlToIsolatedStorage(e.FileXml, NonLocalizedStrings.TemplateDirectory);

				TemplateXmlParser parser = new TemplateXmlParser(e.FileXml);
				_template = new DocumentTemplate(
					_header.TemplateId,
					_header.TemplateVersion,
					parser.GetTemplateName(),
					parser.GetMinAnnexCount(),
					parser.GetMaxAnnexCount(),
					parser.CreateTemplateSections(),
					parser.CreateTemplateFont(false),
					parser.CreateTemplateFont(true),
					parser.GetIdForDBCaches(),
					parser.GetVersionForDBCaches());

				loadInvoiceSettings();
			}
			catch (Exception ex)
			{
				raiseDocumentLoaded(ex);
			}
		}

		/// <summary>
		/// Requests invoice settings for the template with a final argument of 0. Whatever the
		/// outcome, invoiceSettingsLoaded continues the chain.
		/// </summary>
		public void loadInvoiceSettings()
		{
			// Load Invoice Settings ( set _template.InvoiceSettings )
			FileServiceRequestArguments invoiceArguments = FileServiceRequestArguments.CreateForLoadInvoiceSettings(
					new Uri(_information.ApplicationServerUrl),
					_information.SessionId,
					_information.ProjectId,
					_header.TemplateId,
					0);
			FileServiceRequest invoiceService = new FileServiceRequest(invoiceArguments);
			invoiceService.InvoiceSettingsLoaded += new EventHandler<XmlFileLoadedEventArgs>(invoiceSettingsLoaded);
			invoiceService.DoRequest();
		}

		private void invoiceSettingsLoaded(object sender, XmlFileLoadedEventArgs e)
		{
			// A failed or empty reply leaves InvoiceSettings unchanged and loading continues.
			if (e.IsSuccessful && e.FileXml != null)
			{
				_template.InvoiceSettings = e.FileXml;
			}

			// Page images are fetched only while App.PageImages has not flagged this template id.
			// Otherwise the chain goes straight to localization.
			if (App.PageImages.IsTemplateImagesProcessed(_header.TemplateId))
			{
				loadLocalization();
			}
			else
			{
				try
				{
					loadTemplatePages();
				}
				catch (Exception ex)
				{
					raiseDocumentLoaded(ex);
				}
			}
		}

		/// <summary>
		/// Starts at page index 0 of the first template section. First() throws on a template with
		/// no sections, and the caller reports that as the load error.
		/// </summary>
		private void loadTemplatePages()
		{
			FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadTemplatePage(
				new Uri(_information.ApplicationServerUrl),
				_information.SessionId,
				_information.ProjectId,
				_header.TemplateId,
			    _header.TemplateVersion,
				_template.Sections.First().Id,
				0);

			FileServiceRequest service = new FileServiceRequest(arguments);
			service.TemplatePageLoaded += new EventHandler<PageImageLoadedEventArgs>(templatePageLoaded);
			service.DoRequest();
		}

		private void templatePageLoaded(object sender, PageImageLoadedEventArgs e)
		{
			// The template is flagged as processed on the first page reply, whatever that reply
			// contains.
			App.PageImages.SetTemplateImagesProcessed(e.TemplateId);

			FileServiceRequestArguments arguments = null;
			// A returned image means the same section may have more pages, so the next index is
			// requested. A null image ends the section and moves to page 0 of the next section in
			// template order. For example, with sections 10 and 20: (10,0), (10,1) and a null at
			// (10,2) lead to (20,0), and a null after the last section leaves arguments null.
			if (e.PageImage != null)
			{
				arguments = FileServiceRequestArguments.CreateForLoadTemplatePage(
				new Uri(_information.ApplicationServerUrl),
				_information.SessionId,
				_information.ProjectId,
				_header.TemplateId,
				_header.TemplateVersion,
				e.SectionId,
				e.PageIndex + 1);
			}
			else
			{
				bool isCurrentDocumentSection = false;
				foreach (var section in _template.Sections)
				{
					if (isCurrentDocumentSection)
					{
						arguments = FileServiceRequestArguments.CreateForLoadTemplatePage(
							new Uri(_information.ApplicationServerUrl),
							_information.SessionId,
							_information.ProjectId,
							_header.TemplateId,
							_header.TemplateVersion,
							section.Id,
							0);
						break;
					}
					else if (section.Id == e.SectionId)
						isCurrentDocumentSection = true;
				}
			}

			if (arguments != null)
			{
				FileServiceRequest service = new FileServiceRequest(arguments);
				service.TemplatePageLoaded += new EventHandler<PageImageLoadedEventArgs>(templatePageLoaded);
				service.DoRequest();
			}
			else
			{
				loadLocalization();
			}
		}

		private void loadLocalization()
		{
			// The cache folder is per UI language: the localization directory name, an underscore
			// and the two-letter ISO code, such as "de".
			string culture = NonLocalizedStrings.LocalizationDirectory + "_" + Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName;
			XDocument documentXml = loadTemplateXmlFromIsolatedStorage(culture);
			if (documentXml != null)
			{
				localizationXmlLoaded(null, new XmlFileLoadedEventArgs(documentXml, null));
				return;
			}

			FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadLocalization(
				new Uri(_information.ApplicationServerUrl),
				_information.SessionId,
				_information.ProjectId,
				_header.TemplateId,
				_header.TemplateVersion);
			FileServiceRequest service = new FileServiceRequest(arguments);
			service.TemplateLoaded += new EventHandler<XmlFileLoadedEventArgs>(localizationXmlLoaded);
			service.DoRequest();
		}

		private void localizationXmlLoaded(object sender, XmlFileLoadedEventArgs e)
		{
			// Localization is optional: a failed reply or any exception while applying or caching
			// it is ignored, and form layout loads next.
			if (e.IsSuccessful && e.FileXml != null)
			{
				try {
					_template.SetLocalization(e.FileXml);
					string culture = NonLocalizedStrings.LocalizationDirectory + "_" + Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName;
					saveTemplateXmlToIsolatedStorage(e.FileXml, culture);
				}
				catch (Exception) { }
			}

			loadFormLayout();
		}

		private void loadFormLayout()
		{
			// With custom layouts off, the handler is called with null XML, so nothing is stored
			// and the chain still reaches document creation.
			if (!App.GeneralInformation.ShouldUseCustomFormLayout)
			{
				formLayoutXmlLoaded(null, new XmlFileLoadedEventArgs(null, null)); // continue to call the next method
				return;
			}

			XDocument documentXml = loadTemplateXmlFromIsolatedStorage(NonLocalizedStrings.FormLayoutDirectory);
			if (documentXml != null)
			{
				formLayoutXmlLoaded(null, new XmlFileLoadedEventArgs(documentXml, null));
				return;
			}

			FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadFormLayout(
				new Uri(_information.ApplicationServerUrl),
				_information.SessionId,
				_information.ProjectId,
				_header.TemplateId,
				_header.TemplateVersion);
			FileServiceRequest service = new FileServiceRequest(arguments);
			service.TemplateLoaded += new EventHandler<XmlFileLoadedEventArgs>(formLayoutXmlLoaded);
			service.DoRequest();
		}

		private void formLayoutXmlLoaded(object sender, XmlFileLoadedEventArgs e)
		{
			if (e.IsSuccessful && e.FileXml != null)
			{
				try {
					_template.FormLayoutXml = e.FileXml;
					saveTemplateXmlToIsolatedStorage(e.FileXml, NonLocalizedStrings.FormLayoutDirectory);
				}
				catch (Exception) { }
			}

			createDocument();
		}

		/// <summary>
		/// Ensures the root folder exists, purges it when the current database has no folder yet,
		/// then writes the file if absent. Any error is only logged.
		/// </summary>
		private void saveTemplateXmlToIsolatedStorage(XDocument templateXml, string rootDir)
		{
			try
			{
				using (IsolatedStorageFile isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					createRootTemplateDirectory(isolatedStorage, rootDir);
					deleteUnnecessaryTemplates(isolatedStorage, rootDir);
					createTemplateXmlFile(isolatedStorage, templateXml, rootDir);
				}
			}
			catch (Exception ex)
			{
				ApplicationLogger.WriteExceptionToLog(ex);
			}
		}

		private void createRootTemplateDirectory(IsolatedStorageFile isolatedStorage, string rootDir)
		{
			if (!isolatedStorage.DirectoryExists(rootDir))
			{
				isolatedStorage.CreateDirectory(rootDir);
			}
		}

		/// <summary>
		/// When rootDir has no folder for the current database guid, every subfolder of rootDir is
		/// emptied and deleted, and the guid folder is created. Each root directory therefore
		/// caches files for one database at a time.
		/// </summary>
		private void deleteUnnecessaryTemplates(IsolatedStorageFile isolatedStorage, string rootDir)
		{
			string path = combinePath(rootDir,
									  _information.DatabaseGuid);
			if (!isolatedStorage.DirectoryExists(path))
			{
				string[] directories = isolatedStorage.GetDirectoryNames(combinePath(rootDir, "*"));
				foreach (string dir in directories)
				{
					string dir2 = combinePath(rootDir, dir);
					string[] files = isolatedStorage.GetFileNames(combinePath(dir2, "*"));
					foreach (string file in files)
					{
						string file2 = combinePath(dir2, file);
						isolatedStorage.DeleteFile(file2);
					}
					isolatedStorage.DeleteDirectory(dir2);
				}

				isolatedStorage.CreateDirectory(path);
			}
		}

		private void createTemplateXmlFile(IsolatedStorageFile isolatedStorage, XDocument templateXml, string rootDir)
		{
			string path = combinePath(rootDir,
									  _information.DatabaseGuid,
									  string.Format(NonLocalizedStrings.TemplateNameFormat,
													_information.ProjectId, _header.TemplateId, _header.TemplateVersion));
			// An existing file is never rewritten, so each template version is cached once.
			if (!isolatedStorage.FileExists(path))
			{
				using (IsolatedStorageFileStream fileStream = isolatedStorage.CreateFile(path))
				{
					using (StreamWriter streamWriter = new StreamWriter(fileStream))
					{
						templateXml.Save(streamWriter);
					}
				}
			}
		}
	}
}
