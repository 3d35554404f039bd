namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi
{
    public partial class WelleLiaWebServiceApiVersion2
    {
      /// <summary>
      /// Each event adds and removes handlers only on its own field, and no two events here share a
      /// field. Subscribing to one operation's completion therefore never attaches a handler to any
      /// other operation.
      /// </summary>
      public event GetDocument2CompletedEventHandler GetDocument2Completed { add { bh += value; } remove { bh -= value; } }
      public event DeletePageCompletedEventHandler DeletePageCompleted { add { bi += value; } remove { bi -= value; } }
      public event DeleteDocumentCompletedEventHandler DeleteDocumentCompleted { add { bj += value; } remove { bj -= value; } }
      public event AddNewDocumentExCompletedEventHandler AddNewDocumentExCompleted { add { bk += value; } remove { bk -= value; } }
      public event AddNewPageExCompletedEventHandler AddNewPageExCompleted { add { bl += value; } remove { bl -= value; } }
      public event ReplacePageImageCompletedEventHandler ReplacePageImageCompleted { add { bm += value; } remove { bm -= value; } }
      public event SetDocumentPropertiesCompletedEventHandler SetDocumentPropertiesCompleted { add { bn += value; } remove { bn -= value; } }
      public event LoadCustomFileCompletedEventHandler LoadCustomFileCompleted { add { bo += value; } remove { bo -= value; } }
      public event SaveCustomFileCompletedEventHandler SaveCustomFileCompleted { add { bp += value; } remove { bp -= value; } }
      public event RemoveCustomFileCompletedEventHandler RemoveCustomFileCompleted { add { bq += value; } remove { bq -= value; } }
      public event GetCustomFileNamesCompletedEventHandler GetCustomFileNamesCompleted { add { br += value; } remove { br -= value; } }
      public event LoadAttachmentCompletedEventHandler LoadAttachmentCompleted { add { bs += value; } remove { bs -= value; } }
      public event SaveAttachmentCompletedEventHandler SaveAttachmentCompleted { add { bt += value; } remove { bt -= value; } }
      public event RemoveAttachmentCompletedEventHandler RemoveAttachmentCompleted { add { bu += value; } remove { bu -= value; } }
      public event GetAttachmentNamesCompletedEventHandler GetAttachmentNamesCompleted { add { bv += value; } remove { bv -= value; } }
      public event WriteToLogCompletedEventHandler WriteToLogCompleted { add { bw += value; } remove { bw -= value; } }
      /// <summary>
      /// The plain and stage-filtered task listings report through separate events. A handler
      /// attached to one is not reached through the other.
      /// </summary>
      public event GetAvailableTasksCompletedEventHandler GetAvailableTasksCompleted { add { bx += value; } remove { bx -= value; } }
      public event GetAvailableTasksByStageIdCompletedEventHandler GetAvailableTasksByStageIdCompleted { add { bz += value; } remove { bz -= value; } }
      /// <summary>
      /// GetTaskInfo, GetTaskInfoExt and GetTaskInfoExt2 each have their own event. Subscribe to
      /// the event that matches the call that was made.
      /// </summary>
      public event GetTaskInfoCompletedEventHandler GetTaskInfoCompleted { add { ca += value; } remove { ca -= value; } }
      public event GetTaskInfoExtCompletedEventHandler GetTaskInfoExtCompleted { add { cb += value; } remove { cb -= value; } }
      public event GetTaskInfoExt2CompletedEventHandler GetTaskInfoExt2Completed { add { cc += value; } remove { cc -= value; } }
      public event CreateTaskCompletedEventHandler CreateTaskCompleted { add { cd += value; } remove { cd -= value; } }
      public event OpenTaskCompletedEventHandler OpenTaskCompleted { add { ce += value; } remove { ce -= value; } }
      /// <summary>
      /// GetTask and GetTaskByStageId also use separate fields, so each needs its own subscription.
      /// </summary>
      public event GetTaskCompletedEventHandler GetTaskCompleted { add { cf += value; } remove { cf -= value; } }
      public event GetTaskByStageIdCompletedEventHandler GetTaskByStageIdCompleted { add { cg += value; } remove { cg -= value; } }
      public event GetCurrentTaskCompletedEventHandler GetCurrentTaskCompleted { add { ch += value; } remove { ch -= value; } }
    }
}
