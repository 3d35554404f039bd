/*
 * Runs server-side row extrapolation or reanalysis for one table line of a verification document
 * as a chain of asynchronous requests, each completion handler starting the next. The chain saves
 * the current document, sends a row-extrapolation batch for error checking, runs the batch check,
 * reloads the document, finishes the server request, saves the reloaded document and shows it. A
 * static flag allows only one run at a time across all instances. Each path that ends the run in
 * failure clears that flag, hides the waiting window and shows a message.
 */
using System;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class TableRowsExtrapolator
  {
    private VerificationDocument _document;
    private int _lastRequestId;
    private int _lineIndex;
    private bool _needReanalyze;
    private RegionView _pageImageView;
    /// <summary>
    /// Being static, it makes Process return immediately on any instance until the running chain
    /// ends in documentSaved or a failure handler.
    /// </summary>
    private static bool isProcessing;

    public TableRowsExtrapolator( VerificationDocument document, RegionView pageImageView,
      int lineIndex, bool needReanalyze )
    {
      Assertions.ArgumentNotNull( document != null );

      _document = document;
      _pageImageView = pageImageView;
      _lineIndex = lineIndex;
      _needReanalyze = needReanalyze;
    }

    public void Process()
    {
      if ( isProcessing )
        return;

      isProcessing = true;

      // The waiting window stays up across the asynchronous steps that follow.
      App.ShowWaitingWindow( _needReanalyze ? StrRes.ReanalyzingRows : StrRes.ExtrapolatingRows );

      var documentXmlSaver = new DocumentXmlSaver( _document );
      XDocument documentXDoc = documentXmlSaver.SaveDocumentToXml();

      // The document is saved with the current task id before extrapolation; the later save of the
      // reloaded document passes -1 instead.
      FileServiceRequestArguments saveDocument =
        FileServiceRequestArguments.CreateForSaveDocument( new Uri( _document.Information.ApplicationServerUrl ),
        _document.Information.SessionId, _document.Information.ProjectId, _document.Information.BatchId,
        _document.Information.DocumentId, _document.Information.DocumentVersion, documentXDoc, 
          App.GeneralInformation.TaskId );
      var requestForSaveDocument = new FileServiceRequest( saveDocument );
      requestForSaveDocument.DocumentSaved += documentSentToExtrapolate;
      requestForSaveDocument.DoRequest();
    }

    public static int FindParameterValue( string source, string parameter )
    {
      if ( string.IsNullOrEmpty( source ) || string.IsNullOrEmpty( parameter ) )
        return 0;

      // Matches parameter="digits" case-insensitively, with an optional minus sign; the parameter
      // text is placed into the pattern as given.
      var paramEntriesRegex =
          new Regex( parameter + @"=""-?\d+""", RegexOptions.IgnoreCase );

      string parameterPart = paramEntriesRegex.Match( source ).Value;

      if ( string.IsNullOrEmpty( parameterPart ) )
        return 0;

      // Cuts off the name and the =" in front of the number, and the closing quote after it.
      // Example: RequestId="42" (14 characters) with parameter RequestId (9 characters) gives
      // Substring(11, 2) = "42". Missing input or no match yields 0.
      string valuePart = parameterPart.Substring(
          parameter.Length + 2, parameterPart.Length - parameter.Length - 3 );

      return valuePart.TryConvertToInt();
    }

    public VerificationDocument Document
    {
      get
      {
        return _document;
      }
    }

    private void documentSentToExtrapolate( object sender, RequestCompletedEventArgs e )
    {
      if ( !e.IsSuccessful )
      {
        extrapolatingFailed( e.Error );
        return;
      }

      // The batch names the document, the table line and whether rows are reanalyzed rather than
      // extrapolated.
      var batchForExtrapolate = BatchXmlSaver.CreateXmlForRowExtrapolate( _document.Information.DocumentId, // documentId,
        _lineIndex, _needReanalyze );

      FileServiceRequestArguments sendToAssemblingErrorCheck =
        FileServiceRequestArguments.CreateForSendToAssemblingErrorCheck( App.GeneralInformation.FileServiceUri,
          App.GeneralInformation.SessionId, App.GeneralInformation.ProjectId,
          App.GeneralInformation.BatchId, App.GeneralInformation.TaskId,
          batchForExtrapolate, true );
      var requestForsendBatchToAssemblingErrorCheck =
        new FileServiceRequest( sendToAssemblingErrorCheck );
      requestForsendBatchToAssemblingErrorCheck.BatchSentToErrorCheck += batchSentToExtrapolate;
      requestForsendBatchToAssemblingErrorCheck.DoRequest();
    }

    private void batchSentToExtrapolate( object sender, RequestCompletedEventArgs e )
    {
      if ( !e.IsSuccessful )
      {
        extrapolatingFailed( e.Error );
        return;
      }

      ServerActionRequest actionRequest =
        new ServerActionRequest( ServerActionType.CheckErrorsForBatch, App.GeneralInformation.SessionId.ToString() );
      actionRequest.RequestCompleted += rowsExtrapolated;
      actionRequest.DoAction();
    }

    private void extrapolatingFailed( Exception error )
    {
      App.InitialFocusFieldIDs.Clear();

      ApplicationLogger.WriteExceptionToLog( error );

      App.HideWaitingWindow();
      var informationChildWindow = new InformationChildWindow(
        _needReanalyze ? StrRes.ReanalyzeRowsFailed : StrRes.ExtrapolateRowsFailed );
      informationChildWindow.Show();
      isProcessing = false;
    }

    private void rowsExtrapolated( object sender, ServerActionRequestCompletedEventArgs e )
    {
      if ( !e.IsSuccessful )
      {
        extrapolatingFailed( e.Error );
        return;
      }

      // A missing request id yields 0, which later causes the FinishBatchErrorCheck request to be
      // skipped.
      _lastRequestId = FindParameterValue( e.Result, NonLocalizedStrings.RequestIdParameter );

      CheckRulesRequestStatus status = CheckRulesRequestStatus.Completed;

      // An empty result counts as completed; otherwise the status is read from the result.
      if ( !string.IsNullOrEmpty( e.Result ) )
      {
        status = (CheckRulesRequestStatus)FindParameterValue( e.Result, NonLocalizedStrings.RequestStatusParameter );
      }
      switch ( status )
      {
        // Pending is treated as a server timeout: the cleanup matches extrapolatingFailed, but
        // with the timeout messages.
        case CheckRulesRequestStatus.Pending:
          App.InitialFocusFieldIDs.Clear();
          ApplicationLogger.WriteExceptionToLog( new InvalidOperationException( "Row extrapolating failed. Server timeout." ) );
          App.HideWaitingWindow();
          var child = new InformationChildWindow(
            _needReanalyze ? StrRes.ReanalyzeRowsFailedTimeout : StrRes.ExtrapolateRowsFailedTimeout );
          child.Show();
          isProcessing = false;
          break;
        case CheckRulesRequestStatus.Completed:
          loadDocumentAfterRowExtrapolating();
          break;
        // InProcess and any unlisted status end the run as a failure.
        case CheckRulesRequestStatus.InProcess:
        default:
          extrapolatingFailed( new InvalidOperationException( "Row extrapolatings failed." ) );
          break;
      }
    }

    private void loadDocumentAfterRowExtrapolating()
    {
      var documentLoader = new VerificationDocumentLoader( _document.Information, true, _document.Template );
      documentLoader.DocumentLoaded += documentLoaded;
      documentLoader.Load();
    }

    private void documentLoaded( object sender, RequestCompletedEventArgs e )
    {
      if ( !e.IsSuccessful )
      {
        extrapolatingFailed( e.Error );
        return;
      }

      var documentLoader = (VerificationDocumentLoader) sender;

      // UseForTraining is read before the reload and copied onto the reloaded document, which
      // replaces _document for the remaining steps.
      bool useForTraining = _document.Header.UseForTraining;

      _document = documentLoader.Document;
      _document.Header.UseForTraining = useForTraining;

      if ( _lastRequestId > 0 )
      {
        // The server request is finished with the session id and the request id, separated by a
        // space.
        var finishErrorCheck = new ServerActionRequest(ServerActionType.FinishBatchErrorCheck,
          App.GeneralInformation.SessionId + " " + _lastRequestId);
        finishErrorCheck.RequestCompleted += temporaryFilesDeleted;
        finishErrorCheck.DoAction();
      }
      else
      {
        // Without a request id, the finishing step is skipped and the next handler is called
        // directly with an empty result and no error.
        temporaryFilesDeleted(this, new ServerActionRequestCompletedEventArgs(string.Empty ,null));
      }
    }

    private void temporaryFilesDeleted(object sender, ServerActionRequestCompletedEventArgs e )
    {
      // We don't care of bad result, because we don't use task from server

      if (!e.IsSuccessful)
      {
        ApplicationLogger.WriteExceptionToLog(e.Error);
      }

      // Whatever the outcome of the finishing request, the reloaded document is saved next, this
      // time with task id -1.
      var documentXmlSaver = new DocumentXmlSaver(_document);
      XDocument documentXDoc = documentXmlSaver.SaveDocumentToXml();

      FileServiceRequestArguments saveDocument =
        FileServiceRequestArguments.CreateForSaveDocument(new Uri(_document.Information.ApplicationServerUrl),
        _document.Information.SessionId, _document.Information.ProjectId, _document.Information.BatchId,
        _document.Information.DocumentId, _document.Information.DocumentVersion, documentXDoc, -1);
      var requestForSaveDocument = new FileServiceRequest(saveDocument);
      requestForSaveDocument.DocumentSaved += documentSaved;
      requestForSaveDocument.DoRequest();       
    }

	private void documentSaved(object sender, RequestCompletedEventArgs e)
    {
      if (!e.IsSuccessful)
      {
        extrapolatingFailed(e.Error);
        return;
      }

      // The flag is cleared only after the final save succeeds, and the view update follows.
      isProcessing = false;
      showDocument();
    }

    private void showDocument()
    {
      // Without a page view, the run ends after the save with nothing shown.
      if ( _pageImageView == null )
        return;

      int documentIndex = App.FindDocumentIndex( _document.Information.DocumentId );
      // The document control at the found index gets the reloaded document, and the current page
      // bitmap is cleared before the document is shown again.
      App.DocumentControls[ documentIndex ].DocumentXml = _document;
      _pageImageView.ClearCurrentPageBitmap();
      App.ShowDocumentAfterRuleCheck( false, _document, null, true );
    }
  }
}
