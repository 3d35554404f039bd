/*
 * Declares the public completion events for the client's document, page, custom-file, attachment,
 * log and task calls. Each event has explicit add and remove accessors that attach or detach
 * handlers on its own private delegate field of this partial class. A completion callback raises
 * an event by invoking that field. In the callbacks shown in this class, a null field means
 * nothing is raised, so a handler must already be on the field when the callback runs. The
 * accessors do nothing beyond delegate combination and removal.
 */
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi
{
    public partial class WelleLiaWebServiceApiVersion2
    {
      /// <summary>
      /// Each event adds and removes handlers only on its own field, and no two events here share a
      /// field. Subscribing to one operation's completion therefore never attaches a handler to any
      /// other operation.
      /// </summary>
      public event GetDocument2CompletedEventHandler GetDocument2Completed { add { getDocument2Completed += value; } remove { getDocument2Completed -= value; } }
      /// <summary>
      /// Adding the same handler twice puts it on the field twice, so it runs twice per completion.
      /// One removal takes off only one of those copies.
      /// </summary>
      public event DeletePageCompletedEventHandler DeletePageCompleted { add { deletePageCompleted += value; } remove { deletePageCompleted -= value; } }
      public event DeleteDocumentCompletedEventHandler DeleteDocumentCompleted { add { deleteDocumentCompleted += value; } remove { deleteDocumentCompleted -= value; } }
      /// <summary>
      /// Removing a handler that was never added leaves the field unchanged and throws nothing.
      /// </summary>
      public event AddNewDocumentExCompletedEventHandler AddNewDocumentExCompleted { add { addNewDocumentExCompleted += value; } remove { addNewDocumentExCompleted -= value; } }
      public event AddNewPageExCompletedEventHandler AddNewPageExCompleted { add { addNewPageExCompleted += value; } remove { addNewPageExCompleted -= value; } }
      public event ReplacePageImageCompletedEventHandler ReplacePageImageCompleted { add { replacePageImageCompleted += value; } remove { replacePageImageCompleted -= value; } }
      public event SetDocumentPropertiesCompletedEventHandler SetDocumentPropertiesCompleted { add { setDocumentPropertiesCompleted += value; } remove { setDocumentPropertiesCompleted -= value; } }
      /// <summary>
      /// When the last handler is removed, the field becomes null again. A callback that tests the
      /// field for null first, as the shown completion callbacks do, then raises nothing.
      /// </summary>
      public event LoadCustomFileCompletedEventHandler LoadCustomFileCompleted { add { loadCustomFileCompleted += value; } remove { loadCustomFileCompleted -= value; } }
      public event SaveCustomFileCompletedEventHandler SaveCustomFileCompleted { add { saveCustomFileCompleted += value; } remove { saveCustomFileCompleted -= value; } }
      public event RemoveCustomFileCompletedEventHandler RemoveCustomFileCompleted { add { removeCustomFileCompleted += value; } remove { removeCustomFileCompleted -= value; } }
      public event GetCustomFileNamesCompletedEventHandler GetCustomFileNamesCompleted { add { getCustomFileNamesCompleted += value; } remove { getCustomFileNamesCompleted -= value; } }
      /// <summary>
      /// Handlers on one field run in the order they were added, each receiving the same sender and
      /// event-args instance.
      /// </summary>
      public event LoadAttachmentCompletedEventHandler LoadAttachmentCompleted { add { loadAttachmentCompleted += value; } remove { loadAttachmentCompleted -= value; } }
      public event SaveAttachmentCompletedEventHandler SaveAttachmentCompleted { add { saveAttachmentCompleted += value; } remove { saveAttachmentCompleted -= value; } }
      public event RemoveAttachmentCompletedEventHandler RemoveAttachmentCompleted { add { removeAttachmentCompleted += value; } remove { removeAttachmentCompleted -= value; } }
      public event GetAttachmentNamesCompletedEventHandler GetAttachmentNamesCompleted { add { getAttachmentNamesCompleted += value; } remove { getAttachmentNamesCompleted -= value; } }
      public event WriteToLogCompletedEventHandler WriteToLogCompleted { add { writeToLogCompleted += value; } remove { writeToLogCompleted -= value; } }
      /// <summary>
      /// The plain and stage-filtered task listings report through separate events. A handler
      /// attached to one is not reached through the other.
      /// </summary>
      public event GetAvailableTasksCompletedEventHandler GetAvailableTasksCompleted { add { getAvailableTasksCompleted += value; } remove { getAvailableTasksCompleted -= value; } }
      public event GetAvailableTasksByStageIdCompletedEventHandler GetAvailableTasksByStageIdCompleted { add { getAvailableTasksByStageIdCompleted += value; } remove { getAvailableTasksByStageIdCompleted -= value; } }
      /// <summary>
      /// GetTaskInfo, GetTaskInfoExt and GetTaskInfoExt2 each have their own event. Subscribe to
      /// the event that matches the call that was made.
      /// </summary>
      public event GetTaskInfoCompletedEventHandler GetTaskInfoCompleted { add { getTaskInfoCompleted += value; } remove { getTaskInfoCompleted -= value; } }
      public event GetTaskInfoExtCompletedEventHandler GetTaskInfoExtCompleted { add { getTaskInfoExtCompleted += value; } remove { getTaskInfoExtCompleted -= value; } }
      public event GetTaskInfoExt2CompletedEventHandler GetTaskInfoExt2Completed { add { getTaskInfoExt2Completed += value; } remove { getTaskInfoExt2Completed -= value; } }
      /// <summary>
      /// Delegates are immutable, so += stores a new invocation list in the field. A raise that has
      /// already started with the earlier list does not reach a handler added during it.
      /// </summary>
      public event CreateTaskCompletedEventHandler CreateTaskCompleted { add { createTaskCompleted += value; } remove { createTaskCompleted -= value; } }
      public event OpenTaskCompletedEventHandler OpenTaskCompleted { add { openTaskCompleted += value; } remove { openTaskCompleted -= value; } }
      /// <summary>
      /// GetTask and GetTaskByStageId also use separate fields, so each needs its own subscription.
      /// </summary>
      public event GetTaskCompletedEventHandler GetTaskCompleted { add { getTaskCompleted += value; } remove { getTaskCompleted -= value; } }
      public event GetTaskByStageIdCompletedEventHandler GetTaskByStageIdCompleted { add { getTaskByStageIdCompleted += value; } remove { getTaskByStageIdCompleted -= value; } }
      /// <summary>
      /// If one handler throws, the exception leaves the invocation and the handlers added after it
      /// on the same field do not run for that completion.
      /// </summary>
      public event GetCurrentTaskCompletedEventHandler GetCurrentTaskCompleted { add { getCurrentTaskCompleted += value; } remove { getCurrentTaskCompleted -= value; } }
    }
}
