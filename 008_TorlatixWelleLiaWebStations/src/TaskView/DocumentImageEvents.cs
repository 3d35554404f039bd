using System;
using System.ComponentModel;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.TaskView
{
  /// <summary>
  /// Provides extended result for completed operations.
  /// </summary>
  /// <typeparam name="T">Type of the result</typeparam>
  public class ResultReceivedEventArgs<T> : RequestCompletedEventArgs
  {
    private T _result;

    /// <summary>
    /// Initializes a new instance of the <see cref="ResultReceivedEventArgs&lt;T&gt;"/> class.
    /// </summary>
    /// <param name="error">The error that occured during the operation.</param>
    /// <param name="result">Result.</param>
    public ResultReceivedEventArgs(Exception error, T result)
      : base(error)
    {
      _result = result;
    }

    /// <summary>
    /// Gets the result of operation.
    /// </summary>
    public T Result
    {
      get { return _result; }
    }
  }

  /// <summary>
  /// Provides information for document received event.
  /// </summary>
  public class DocumentsReceivedEventArgs : RequestCompletedEventArgs
  {
    private TaskDocumentList _documents;
      
    /// <summary>
    /// Initializes a new instance of the <see cref="DocumentsReceivedEventArgs"/> class.
    /// </summary>
    /// <param name="error">The error that occured during the operation.</param>
    /// <param name="e">Completed event args.</param>
    public DocumentsReceivedEventArgs(Exception error, AsyncCompletedEventArgs e)
      : base(error)
    {
      // On error the reply is not read, so Documents stays null.
      if (error != null)
      {        
        return;
      }
      
      // The cast throws if the reply is of any other event args type.
      GetTaskDocumentsCompletedEventArgs args = (GetTaskDocumentsCompletedEventArgs)e;
      _documents = args.Result;
    }

    /// <summary>
    /// Gets the list of the received documents.
    /// </summary>
    public TaskDocumentList Documents
    {
      get { return _documents; }
    }
  }

  /// <summary>
  /// Provides information for Processing Stages received event.
  /// </summary>
  public class ProcessingStagesReceivedEventArgs : RequestCompletedEventArgs
  {
    private System.Collections.Generic.Dictionary<int, int> _stageIdStageTypeMapping;

    /// <summary>
    /// Initializes a new instance of the <see cref="ProcessingStagesReceivedEventArgs"/> class.
    /// </summary>
    /// <param name="error">The error that occured during the operation.</param>
    /// <param name="stageIdStageTypeMapping">Dictionary of pairs StageId-StageType.</param>
    public ProcessingStagesReceivedEventArgs(Exception error, System.Collections.Generic.Dictionary<int, int> stageIdStageTypeMapping)
        : base(error)
    {
      // Stored as given; it may be null, especially when an error is passed.
      _stageIdStageTypeMapping = stageIdStageTypeMapping;
    }

    /// <summary>
    /// Gets the dictionary of pairs StageId-StageType.
    /// </summary>
    public System.Collections.Generic.Dictionary<int, int> StageIdStageTypeMapping
    {
      get { return _stageIdStageTypeMapping; }
    }    
  }

  /// <summary>
  /// Provides information for templates received event.
  /// </summary>
  public class TemplatesReceivedEventArgs : RequestCompletedEventArgs
  {
    private ProjectTemplates _templates;

    /// <summary>
    /// Initializes a new instance of the <see cref="TemplatesReceivedEventArgs"/> class.
    /// </summary>
    /// <param name="error">The error that occured during the operation.</param>
    /// <param name="templates">Document templates.</param>
    /// <param name="templateIds">Document template identifiers.</param>
    public TemplatesReceivedEventArgs(
      Exception error, templates templates, templateIds templateIds)
        : base(error)
    {
      // On error Templates stays null and the template arguments are not used.
      if (error != null)
      {
        return;
      }

      _templates = new ProjectTemplates(templates, templateIds);
    }

    /// <summary>
    /// Gets received templates.
    /// </summary>
    public ProjectTemplates Templates
    {
      get { return _templates; }
    }
  }
}
