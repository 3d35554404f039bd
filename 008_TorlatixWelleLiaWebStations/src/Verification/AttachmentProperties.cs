/*
 * Holds the identity of one attachment (its type, owning object id and name) and moves its bytes
 * between the local machine and the application server. When an OpenFileDialog is supplied, the
 * locally chosen file is the source: saving copies it straight to a user-picked destination, and
 * uploading sends its bytes to the server. Without one, saving asks the server for the bytes and
 * writes them later in attachmentLoaded, through the save dialog kept in a field; uploading then
 * only raises AttachmentUploaded. Delete and upload hand the caller's current event subscribers to
 * a new AsyncApplicationServer on each call, so handlers must be attached before calling.
 */
using System;
using System.IO;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// The class to store attachment properties.
    /// </summary>
    public class AttachmentProperties
    {
        private AttachmentType _type;
        private int _objectId;
        private string _name;
        /// <summary>
        /// Null when the attachment exists only on the server; when set, its File is the local
        /// source for both saving and uploading.
        /// </summary>
        private OpenFileDialog _openDialog;
        /// <summary>
        /// Set only by SaveAttachment on the server path, so attachmentLoaded knows where to write
        /// once the bytes arrive; null until then.
        /// </summary>
        private SaveFileDialog _saveDialog;

        /// <summary>
        /// Initializes a new instance of the <see cref="AttachmentProperties"/> class.
        /// </summary>
        /// <param name="type">Type of the attachment.</param>
        /// <param name="objectId">Attached field identifier.</param>
        /// <param name="name">Name.</param>
        /// <param name="openDialog">The OpenFileDialog.</param>
        public AttachmentProperties(AttachmentType type, int objectId, string name, OpenFileDialog openDialog)
        {
            this._type = type;
            this._objectId = objectId;
            this._name = name;
            this._openDialog = openDialog;
        }

        /// <summary>
        /// Gets name of the attachment.
        /// </summary>
        public string Name
        {
            get
            {
                return this._name;
            }
        }

        /// <summary>
        /// Saves attachment to local storage.
        /// </summary>
        public void SaveAttachment()
        {
            SaveFileDialog saveDialog = new SaveFileDialog();
            saveDialog.Filter = StrRes.AllFilesFilter;

            // Only a confirmed dialog goes on to copy or download anything.
            if (saveDialog.ShowDialog().Value)
            {
                if (this._openDialog != null)
                {
                    int bufSize;
                    byte[] attBytes = null;
                    using (Stream inputStream = this._openDialog.File.OpenRead())
                    {
                        // The buffer is sized from the stream length up front and filled by the
                        // loop below, because Read may return fewer bytes than requested.
                        bufSize = (int)inputStream.Length;
                        attBytes = new byte[bufSize];
                        int attPos = 0;
                        for (int readSize = bufSize; readSize > 0; )
                        {
                            int actSize = inputStream.Read(attBytes, attPos, readSize);

                            // A zero-byte read means the stream ended before Length promised;
                            // stopping here keeps the loop from spinning forever.
                            if (actSize == 0)
                                break;

                            attPos += actSize;
                            readSize -= actSize;
                        }

                        // Trims the count to the bytes actually read. For example, with a Length
                        // of 1000 and only 800 bytes read, bufSize becomes 800, so the write below
                        // never outputs the unfilled tail.
                        bufSize = attPos;
                    }

                    using (Stream outputStream = saveDialog.OpenFile())
                    {
                        outputStream.Write(attBytes, 0, bufSize);
                    }
                }
                else
                {
                    // The dialog is kept because the server replies through a later callback; the
                    // destination file is opened only when attachmentLoaded runs.
                    this._saveDialog = saveDialog;

                    AsyncApplicationServer server = new AsyncApplicationServer();
                    server.AttachmentBytesReceived += new EventHandler<ResultReceivedEventArgs<byte[]>>(attachmentLoaded);
                    server.ExecuteGetAttachmentBytes(this._type, this._objectId, this._name);
                }
            }
        }

        /// <summary>
        /// Occurs when attachment is deleted.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> AttachmentDeleted;

        /// <summary>
        /// Deletes the attachment.
        /// </summary>
        public void DeleteAttachment()
        {
            AsyncApplicationServer server = new AsyncApplicationServer();

            if (this.AttachmentDeleted != null)
            {
                // Copies the delegate as it is at call time, so handlers added afterwards are not
                // notified of this deletion.
                server.AttachmentDeleted += this.AttachmentDeleted;
            }

            server.ExecuteDeleteAttachment(this._type, this._objectId, this._name);
        }

        /// <summary>
        /// Occurs when attachment is uploaded.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> AttachmentUploaded;

        /// <summary>
        /// Uploads the attachment.
        /// </summary>
        public void UploadAttachment()
        {
            // With no local file there is nothing to send, but subscribers still get a completion
            // event with null arguments, so callers waiting on it can continue.
            if (this._openDialog == null)
            {
                if (this.AttachmentUploaded != null)
                    this.AttachmentUploaded(this, new RequestCompletedEventArgs(null));

                return;
            }

            byte[] fileBytes = null;

            using (Stream inputStream = this._openDialog.File.OpenRead())
            {
                int bufSize = (int)inputStream.Length;
                fileBytes = new byte[bufSize];

                // Same partial-read loop as in SaveAttachment, but here the full buffer is sent
                // even if reading stopped early, leaving the unread tail zero-filled.
                for (int readSize = bufSize, attPos = 0; readSize > 0; )
                {
                    int actSize = inputStream.Read(fileBytes, attPos, readSize);

                    if (actSize == 0)
                        break;

                    attPos += actSize;
                    readSize -= actSize;
                }
            }

            AsyncApplicationServer server = new AsyncApplicationServer();

            if (this.AttachmentUploaded != null)
            {
                server.AttachmentUploaded += this.AttachmentUploaded;
            }

            server.ExecuteUploadAttachment(this._type, this._objectId, this._name, fileBytes);
        }

        #region Private methods

        /// <summary>
        /// Handles attachment loaded event.
        /// </summary>
        /// <param name="sender">Event originator.</param>
        /// <param name="e">Event arguments.</param>
        private void attachmentLoaded(object sender, ResultReceivedEventArgs<byte[]> e)
        {
            // Failed or empty replies are dropped silently, and the destination file is never
            // opened.
            if (!e.IsSuccessful || e.Result == null || this._saveDialog == null)
                return;

            using (Stream outputStream = this._saveDialog.OpenFile())
            {
                outputStream.Write(e.Result, 0, e.Result.Length);
            }
        }

        #endregion
    }
}
