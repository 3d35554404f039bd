/*
 * Waiting window shown while a batch is processed. Once loaded it fetches the map from stage id to
 * stage type. It then asks for the batch's current stage now and every five seconds. The stage
 * type decides the next step: keep waiting, open the task, or return to the batch list. The timer
 * is stopped on unload and before either navigation.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using System.Windows.Threading;

using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class RecognitionChildWindow : ChildWindow
	{
		/// <summary>
		/// Polling interval for the batch stage; with 5, a stage change is noticed at most about
		/// five seconds late.
		/// </summary>
		public const int UpdateTimerPeriodInSeconds = 5;

		private DispatcherTimer _updateTimer					= new DispatcherTimer();
		private Dictionary<int, int> _processingStages			= null;

		public RecognitionChildWindow()
		{
			InitializeComponent();
			
			Loaded += new RoutedEventHandler( windowLoaded );
			Unloaded += new RoutedEventHandler(windowUnloaded);
		}

		private void windowLoaded( object sender, RoutedEventArgs e )
		{
			// Focus is set through BeginInvoke so it runs after the Loaded handler returns; the
			// plugin is focused first so the button focus takes effect in the browser.
			App.Dispatcher.BeginInvoke(() =>
			{
				HtmlPage.Plugin.Focus();
				Focus();
				CloseBatchButton.Focus();
			});
			fillProcessingStages();
		}

		private void fillProcessingStages()
		{
			AsyncApplicationServer applicationServer = new AsyncApplicationServer();
			applicationServer.ProcessingStagesReceived += new EventHandler<ProcessingStagesReceivedEventArgs>( processingStagesReceived );
			applicationServer.ExecuteGetAllProcessingStages();
		}

		private void processingStagesReceived( object sender, ProcessingStagesReceivedEventArgs e )
		{
			// Without the stage map the window cannot interpret stages, so it returns to the batch
			// list at once.
			if( !e.IsSuccessful )
			{
				closeBatch();
				return;
			}
			
			_processingStages = e.StageIdStageTypeMapping;

			// One immediate query runs before the timer starts, so the first answer does not wait
			// a full interval.
			updateBatchInformation();

			_updateTimer.Interval = TimeSpan.FromSeconds( UpdateTimerPeriodInSeconds );
			_updateTimer.Tick += new EventHandler( updateTimerTicked );
			_updateTimer.Start();
		}

		private void updateTimerTicked( object sender, EventArgs e )
		{
			updateBatchInformation();
		}

		private void windowUnloaded(object sender, RoutedEventArgs e)
		{
			_updateTimer.Stop();
			_updateTimer.Tick -=new EventHandler(updateTimerTicked);
		}

		private void closeBatchButtonClicked( object sender, RoutedEventArgs e )
		{
			closeBatch();
		}

		private void closeBatch()
		{
			_updateTimer.Stop();
			_updateTimer.Tick -= new EventHandler(updateTimerTicked);
			App.NavigateToBatchList(200);
		}

		private void updateBatchInformation()
		{
			// Polls before the stage map arrives are ignored.
			if( _processingStages == null )
			{
				return;
			}

			AsyncApplicationServer applicationServer = new AsyncApplicationServer();
			applicationServer.BatchStageIdReceived += new EventHandler<ResultReceivedEventArgs<int>>( batchStageIdReceived );
			applicationServer.ExecuteGetBatchStageId();
		}	

		private void batchStageIdReceived( object sender, ResultReceivedEventArgs<int> e )
		{
			// A failed query is skipped silently, and the next timer tick tries again.
			if( !e.IsSuccessful )
			{
				return;
			}

			ApplicationLogger.WriteMessageToLog( "Batch information updated. BatchId = " + App.GeneralInformation.BatchId + ". StageId = " + e.Result + "." );
            
			int stageType;
			// A stage id absent from the map ends the wait and returns to the batch list.
			if( !_processingStages.TryGetValue( e.Result, out stageType ) )
			{
				ApplicationLogger.WriteMessageToLog( "Cannot find stage type." );
				closeBatch();
				return;
			}

			ApplicationLogger.WriteMessageToLog( "StageType = " + stageType + "." );
            
			// Types 200, 490 and 510 keep the window waiting; 500 and 1000 stop polling and open
			// the task for this batch; any other type closes the batch.
			switch( stageType )
			{
			case 200:
			case 490:
			case 510:
				return;

			case 500:
			case 1000:
				_updateTimer.Stop();
				_updateTimer.Tick -= new EventHandler(updateTimerTicked);
				App.NavigateToTask(App.GeneralInformation.BatchId);
				break;

			default:
				closeBatch();
				break;
			}
		}
	}
}
