/*
 * Runs a queue of HTTP downloads and chunked uploads on a few background threads and shows their
 * progress in a Windows Forms dialog. The caller fills a FileTransfer with AppendDownload or
 * AppendUpload, passes it to LoadFormData, then shows the form. On Load the form hands one queue
 * entry to each free thread slot. Each worker reports progress, errors and completion back through
 * the queue's events, and the form marshals these onto the UI thread with Invoke. The queue index
 * of an entry is used as its identity throughout: it indexes FileQueue, the list view rows and the
 * thread names.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Threading;
using System.IO;
using System.Net;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using Lifespan.Core;
namespace Lifespan
{
    /// <summary>
    /// With Heath and Safety and similar regulations becoming embedded within the UK Surveyoring profession
    /// it makes sense to wrap up the File transfer functions into a single However something that is used
    /// that manages the transfer of multiple large filesize transfers. This is now supported by the low level
    /// FileTransfer class and it's helper classes. The same system is not used in the lifespan product, however
    /// the same class is utilised for assessing webservice responses.
    /// </summary>

    public class FormFileTransfer : System.Windows.Forms.Form
    {
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label labelTransferStatus;
        private System.Windows.Forms.ProgressBar progressBar1;
        private System.Windows.Forms.Label labelTransferQueue;
        private System.Windows.Forms.ListView listViewDownloadStatus;
        private System.Windows.Forms.Button CancelTransfers;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        /// <summary>
        /// Sets both the size of the TransferWorker array at Load and the number of slots scanned,
        /// so it must be set before the form loads. Raising it afterwards would index past the
        /// array.
        /// </summary>
        public int maximum_threads = 2;

        /// <summary>
        /// Slot i holds the thread most recently started in that slot. Its Name is the queue index
        /// it is working on, which lets AssignWorker and CancelTransfers_Click map a thread back to
        /// its entry.
        /// </summary>
        private Thread[] TransferWorker;

        FileTransfer transferqueue;
        /// <summary>
        /// When true and every entry finishes without a transfer error, the form closes itself with
        /// DialogResult.OK instead of showing a message.
        /// </summary>
        bool autoclose = false;
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout. Besides placing the controls, it wires the Cancel button, the Load
        /// event and both help events to the handlers below.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormFileTransfer));
            this.labelTransferStatus = new System.Windows.Forms.Label();
            this.progressBar1 = new System.Windows.Forms.ProgressBar();
            this.labelTransferQueue = new System.Windows.Forms.Label();
            this.listViewDownloadStatus = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.CancelTransfers = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // labelTransferStatus
            // 
            this.labelTransferStatus.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.labelTransferStatus.Location = new System.Drawing.Point(12, 9);
            this.labelTransferStatus.Name = "labelTransferStatus";
            this.labelTransferStatus.Size = new System.Drawing.Size(419, 34);
            this.labelTransferStatus.TabIndex = 0;
            this.labelTransferStatus.Text = "The download description would be shown here";
            // 
            // progressBar1
            // 
            this.progressBar1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.progressBar1.Location = new System.Drawing.Point(15, 57);
            this.progressBar1.Name = "progressBar1";
            this.progressBar1.Size = new System.Drawing.Size(416, 23);
            this.progressBar1.TabIndex = 1;
            // 
            // labelTransferQueue
            // 
            this.labelTransferQueue.AutoSize = true;
            this.labelTransferQueue.Location = new System.Drawing.Point(12, 93);
            this.labelTransferQueue.Name = "labelTransferQueue";
            this.labelTransferQueue.Size = new System.Drawing.Size(79, 13);
            this.labelTransferQueue.TabIndex = 2;
            this.labelTransferQueue.Text = "Transfer queue";
            // 
            // listViewDownloadStatus
            // 
            this.listViewDownloadStatus.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.listViewDownloadStatus.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
                                columnHeader1,
                                columnHeader2,
                                columnHeader3});
            this.listViewDownloadStatus.GridLines = true;
            this.listViewDownloadStatus.Location = new System.Drawing.Point(12, 109);
            this.listViewDownloadStatus.MultiSelect = false;
            this.listViewDownloadStatus.Name = "listViewDownloadStatus";
            this.listViewDownloadStatus.Size = new System.Drawing.Size(419, 145);
            this.listViewDownloadStatus.TabIndex = 3;
            this.listViewDownloadStatus.UseCompatibleStateImageBehavior = false;
            this.listViewDownloadStatus.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Direction";
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Filename / Location";
            this.columnHeader2.Width = 200;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "Status";
            this.columnHeader3.Width = 125;
            // 
            // CancelTransfers
            // 
            this.CancelTransfers.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.CancelTransfers.Location = new System.Drawing.Point(356, 81);
            this.CancelTransfers.Name = "CancelTransfers";
            this.CancelTransfers.Size = new System.Drawing.Size(75, 25);
            this.CancelTransfers.TabIndex = 4;
            this.CancelTransfers.Text = "Cancel";
            this.CancelTransfers.UseVisualStyleBackColor = true;
            this.CancelTransfers.Click += new System.EventHandler(this.CancelTransfers_Click);
            // 
            // FormFileTransfer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(443, 266);
            this.Controls.Add(this.CancelTransfers);
            this.Controls.Add(this.listViewDownloadStatus);
            this.Controls.Add(this.labelTransferQueue);
            this.Controls.Add(this.progressBar1);
            this.Controls.Add(this.labelTransferStatus);
            this.HelpButton = true;
            this.Icon = Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(430, 300);
            this.Name = "FormFileTransfer";
            this.Text = "Download in progress please wait";
            this.Load += new System.EventHandler(this.FormFileTransfer_Load);
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.FormFileTransfer_HelpButtonClicked);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.FormFileTransfer_HelpRequested);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        public FormFileTransfer()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Must be called before the form is shown, because FormFileTransfer_Load reads the queue.
        /// The description replaces the placeholder text of the status label.
        /// </summary>
        public void LoadFormData(string transferdescription, FileTransfer transferqueue, bool autoclose)
        {
            this.labelTransferStatus.Text = transferdescription;
            this.transferqueue = transferqueue;
            this.autoclose = autoclose;
        }

        private void FormFileTransfer_Load(object sender, System.EventArgs e)
        {

            // The array is sized once here. Later changes to maximum_threads are not picked up.
            TransferWorker = new Thread[maximum_threads];
            // An empty queue closes the form at once with DialogResult.No, and no handlers are
            // attached.
            if (transferqueue.Count == 0)
            {
                MessageBox.Show("Error no work has been defined", "No work found", MessageBoxButtons.OK, MessageBoxIcon.Error);
                this.DialogResult = DialogResult.No;
                this.Close();
                return;
            }
            // Handlers are attached before any worker starts. The FileTransfer handlers return
            // early when no one is subscribed, and in that case they never set Completed, Progress
            // or TransferError on the entry.
            transferqueue.AssignWork += new FileTransfer.WorkCompleted(AssignWorker);
            transferqueue.OnUpdateProgress += new FileTransfer.UpdateProgress(transferqueue_OnUpdateProgress);
            transferqueue.OnException += new FileTransfer.RaiseException(transferqueue_OnException);

            // Rows are added in queue order, so row index equals entry identity. Later handlers
            // rely on this when they look up Items[identity].
            for (int i = 0; i < transferqueue.Count; i++)
            {
                ListViewItem listviewitem = new ListViewItem();
                listviewitem.Text = transferqueue[i].Direction.ToString();
                listviewitem.SubItems.Add(transferqueue[i].filename);
                listviewitem.SubItems.Add("Pending");
                this.listViewDownloadStatus.Items.Add(listviewitem);
            }
            // -1 marks the first call: no row is marked Completed, and every empty slot is given
            // an entry.
            AssignWorker(-1);
        }

        private delegate void OnExceptionCall(int identity, Exception ex);
        /// <summary>
        /// Invoke is synchronous, so the worker that raised the error waits here until the user
        /// dismisses the message box. Only then can it go on to report completion.
        /// </summary>
        private void transferqueue_OnException(int identity, Exception ex)
        {
            if (this.InvokeRequired)
            {
                OnExceptionCall m = new OnExceptionCall(transferqueue_OnException);
                Invoke(m, new object[] { identity, ex });
                return;
            }
            // The row is found by identity. Its third column shows the error in place of the
            // percentage.
            ListViewItem listitem = listViewDownloadStatus.Items[identity];
            listitem.SubItems[2].Text = "Error - " + ex.Message;
            MessageBox.Show("The " + transferqueue[identity].Direction + " of " + transferqueue[identity].filename +
                " could not be completed, due to an error.\r\n" + ex.Message, "Transfer Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        private delegate void OnUpdateProgressCall(int identity, FileTransfer.TransferStatus e);
        /// <summary>
        /// Recomputes the overall bar and counters from every entry each time, not only the one
        /// reporting. Only the row of the reporting entry gets its percentage updated.
        /// </summary>
        private void transferqueue_OnUpdateProgress(int identity, FileTransfer.TransferStatus e)
        {
            if (this.InvokeRequired)
            {
                OnUpdateProgressCall m = new OnUpdateProgressCall(transferqueue_OnUpdateProgress);
                Invoke(m, new object[] { identity, e });
                return;
            }
            // The total counts every entry still queued or pending at the size of the largest file
            // seen so far, plus the real size of the others. For example, take two entries: entry
            // 0 is pending with 500 of 1000 bytes sent, and entry 1 has no Progress yet. Then
            // maximum is 1000, transfered is 500, queue is 2 and value is 2000, so the bar shows
            // 25.
            long maximum = 0;
            long value = 0;
            long transfered = 0;
            int queue = 0;
            int completedone = 0;
            for (int i = 0; i < transferqueue.Count; i++)
            {
                // An entry with no Progress has not reported yet and is counted as queued,
                // whatever its other flags.
                if (transferqueue[i].Progress == null)
                    queue++;
                else
                {

                    maximum = Math.Max(transferqueue[i].Progress.TotalFileSize, maximum);
                    transfered += transferqueue[i].Progress.BytesTransfered;
                    if (transferqueue[i].Completed)
                        completedone++;
                    if (transferqueue[i].Pending)
                        queue++;
                    else
                        value += transferqueue[i].Progress.TotalFileSize;
                }

            }
            // Stands in for the unknown sizes of queued entries using the largest known file size.
            value += queue * maximum;

            // The decimal casts avoid integer division. The percentage is truncated toward zero.
            progressBar1.Value = (int)(((decimal)transfered / (decimal)value) * 100);
            // The remaining count is queued-or-pending entries minus completed ones.
            labelTransferQueue.Text = "Remaining file count " + (queue - completedone) + "                  " + transfered + " bytes transfered";
            ListViewItem item = listViewDownloadStatus.Items[identity];
            item.SubItems[2].Text = e.PercentageTransfered + "%";
        }

        private delegate void AssignWorkerCall(int identity);
        /// <summary>
        /// Runs only on the UI thread, through Invoke. It is called once with -1 from Load and
        /// after that once per finished entry. A slot is free when it is empty, its thread has
        /// ended, or its thread is the worker reporting completion, which is waiting inside Invoke
        /// at that moment.
        /// </summary>
        private void AssignWorker(int identity)
        {
            if (this.InvokeRequired)
            {
                AssignWorkerCall m = new AssignWorkerCall(AssignWorker);
                Invoke(m, new object[] { identity });
                return;
            }
            // -1 comes only from Load. Any other value is a finished entry, whose row is marked
            // Completed before the slots are refilled.
            if (identity != -1)
            {
                ListViewItem item = listViewDownloadStatus.Items[identity];
                item.SubItems[2].Text = "Completed";
            }
            // Slots past the queue length are never used. With one entry and two threads, only
            // slot 0 is scanned. For example, with two threads and three entries, Load starts
            // entries 0 and 1. When entry 0 finishes, slot 0's thread is named "0", so entry 2
            // starts there.
            for (int i = 0; i < Math.Min(maximum_threads, transferqueue.Count); i++)
            {
                if (TransferWorker[i] == null || !TransferWorker[i].IsAlive || TransferWorker[i].Name == identity.ToString())
                {
                    // Takes the first entry that is neither Completed nor Pending. Setting Pending
                    // marks it as claimed, so the next slot in this scan skips it.
                    for (int n = 0; n < transferqueue.Count; n++)
                    {
                        lock (this)
                        {
                            if (transferqueue[n].Completed || transferqueue[n].Pending)
                                continue;
                            else
                                transferqueue[n].Pending = true;
                        }
                        ThreadStart threadstart;

                        // TransferItem is stored as object. Its real type follows from Direction,
                        // as set by AppendDownload or AppendUpload.
                        if (transferqueue[n].Direction == FileTransfer.Direction.Download)
                        {
                            threadstart = new ThreadStart(((FileTransfer.FileDownload)transferqueue[n].TransferItem).DoWork);

                        }
                        else
                        {
                            threadstart = new ThreadStart(((FileTransfer.FileUpload)transferqueue[n].TransferItem).DoWork);
                        }
                        TransferWorker[i] = new Thread(threadstart);
                        // The name records which entry this thread runs. It is compared with
                        // identity on the next call and parsed back in CancelTransfers_Click.
                        TransferWorker[i].Name = n.ToString();
                        TransferWorker[i].Start();
                        // At most one entry is started per free slot per call.
                        break;
                    }
                }
            }

            // Any entry without Completed keeps the queue open. Errors are collected separately,
            // because failed transfers are also marked Completed.
            int pending = 0;
            bool errors = false;
            for (int n = 0; n < transferqueue.Count; n++)
            {
                if (!transferqueue[n].Completed)
                    pending++;

                if (transferqueue[n].TransferError)
                    errors = true;
            }

            if (pending == 0)
            {
                // With errors, the form stays open and the button keeps its Cancel text, even when
                // autoclose is set.
                if (errors)
                {
                    MessageBox.Show("All transfers have completed but some errors were ecountered..", "Task finished",
                        MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }
                else
                {
                    if (autoclose)
                    {
                        this.DialogResult = DialogResult.OK;
                        this.Close();
                        return;

                    }
                    else
                    {
                        // After this the same button closes the form instead of cancelling, as
                        // checked at the top of CancelTransfers_Click.
                        CancelTransfers.Text = "Close";
                        MessageBox.Show("All files have been completed.", "Task finished", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }

                }
            }

        }

        /// <summary>
        /// Acts as a close button once all work is done. Otherwise it asks for confirmation, stops
        /// the running workers and deletes their partial downloads.
        /// </summary>
        private void CancelTransfers_Click(object sender, System.EventArgs e)
        {
            if (CancelTransfers.Text == "Close")
            {
                this.DialogResult = DialogResult.OK;
                this.Close();
                return;
            }
            if (DialogResult.Yes == MessageBox.Show("As a precaution any uncompleted files will be deleted, are you sure you would like to abort all active transfers?", "Abort Transfer",
                MessageBoxButtons.YesNo, MessageBoxIcon.Stop))
            {

                // Handlers are detached first, so callbacks from threads that are still finishing
                // no longer reach the form. With no subscribers, the queue also stops updating its
                // entries.
                transferqueue.OnException -= new FileTransfer.RaiseException(transferqueue_OnException);
                transferqueue.AssignWork -= new FileTransfer.WorkCompleted(AssignWorker);
                transferqueue.OnUpdateProgress -= new FileTransfer.UpdateProgress(transferqueue_OnUpdateProgress);
                ArrayList DeleteFiles = new ArrayList();
                // Only the thread currently in each slot is examined. Entries that ran earlier in
                // a slot, and uploads, leave no files to delete.
                for (int i = 0; i < Math.Min(maximum_threads, transferqueue.Count); i++)
                {
                    if (TransferWorker[i] != null)
                    {
                        // The thread name holds the queue index set in AssignWorker.
                        int identity = Convert.ToInt32(TransferWorker[i].Name);
                        if (transferqueue[identity].Direction == FileTransfer.Direction.Download
                            && (!transferqueue[identity].Completed || transferqueue[identity].TransferError))
                        {
                            // The saved file's path is rebuilt from the directory and file name
                            // that AppendDownload split out of the saveas argument.
                            DeleteFiles.Add(Path.Combine(transferqueue[identity].fullpath, transferqueue[identity].filename));
                        }
                        // Unhooks the entry's worker events from the queue, so a worker still
                        // running no longer calls back into it.
                        transferqueue.Dispose(identity);
                    }
                }
                transferqueue = null;
                // Every slot thread is aborted, including those that have already ended.
                for (int i = 0; i < maximum_threads; i++)
                {
                    if (TransferWorker[i] != null)
                        TransferWorker[i].Abort();
                }
                // The one-second pause gives aborted downloads time to run the finally block in
                // Download, which closes their file streams. A file still open fails to delete and
                // is reported by the catch below.
                GC.Collect();
                Thread.Sleep(1000);
                for (int i = 0; i < DeleteFiles.Count; i++)
                {
                    if (File.Exists(DeleteFiles[i].ToString()))
                    {
                        try
                        {
                            File.Delete(DeleteFiles[i].ToString());
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show("The incomplete filename \"" + DeleteFiles[i].ToString() +
                                "\" could not be deleted, and should be removed manually\n\n" + ex.Message, "Unable to delete filename",
                                MessageBoxButtons.OK, MessageBoxIcon.Error);
                        }
                    }
                }
                // No signals to the caller that the transfers were abandoned, the same result an
                // empty queue gives.
                this.DialogResult = DialogResult.No;
                this.Close();
            }

        }

        /// <summary>
        /// Both the title-bar help button and F1 open the same help topic.
        /// </summary>
        private void FormFileTransfer_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            Utilities.ShowHelp("FormFileTransfer");
        }

        private void FormFileTransfer_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("FormFileTransfer");
        }

        /// <summary>
        /// The FileTransfer class is a facility that wraps up the File upload download mechanism ready to provide
        /// the ability for a form to manage large data download or uploads.
        /// </summary>
        public class FileTransfer
        {
            /// <summary>
            /// A worker has finished assign a new one, successfully or not
            /// </summary>
            public event WorkCompleted AssignWork;
            /// <summary>
            /// Notifys a bubble that a form wants to show data of the transfer
            /// </summary>
            public event UpdateProgress OnUpdateProgress;
            /// <summary>
            /// Repeports to a parent form that an exception has ocurred
            /// </summary>
            public event RaiseException OnException;

            /// <summary>
            /// The direction of the transfer upload or download
            /// </summary>
            public enum Direction { Upload, Download }

            /// <summary>
            /// Holds the filetransfer
            /// </summary>
            /// 
            internal ArrayList FileQueue = new ArrayList();
            /// <summary>
            /// Keeps track that too many status reports are not transmitted to the user display
            /// prevents the user interface from being sluggish/unresonsive due to too many events
            /// being fired in quick succession.
            /// </summary>
            internal long LastTransferStatusUpdate = DateTime.Now.Ticks;
            public FileTransfer()
            {
            }


            /// <summary>
            /// Returns the store at the given queue index. ArrayList throws for an index outside 0
            /// to Count - 1.
            /// </summary>
            public FileTransfer.FileTransferStore this[int index]
            {
                get { return (FileTransferStore)FileQueue[index]; }
            }
            /// <summary>
            /// Dispose of this item
            /// </summary>
            public void Dispose(int identity)
            {
                FileTransferStore item = (FileTransferStore)FileQueue[identity];
                if (item.Direction == FileTransfer.Direction.Download)
                {
                    FileDownload FileDownload = (FileDownload)item.TransferItem;
                    FileDownload.GetTransferStatus -= new FileDownload.TransferProgress(GetTransferStatus);
                    FileDownload.OnCompleted -= new FileDownload.WorkCompleted(OnCompleted);
                    FileDownload.RaiseException -= new FileDownload.ThreadException(Download_RaiseException);
                    FileDownload = null;
                    return;
                }
                if (item.Direction == FileTransfer.Direction.Upload)
                {
                    FileUpload FileUpload = (FileUpload)item.TransferItem;
                    FileUpload.GetTransferStatus -= new FileUpload.TransferProgress(GetTransferStatus);
                    FileUpload.OnCompleted -= new FileUpload.WorkCompleted(OnCompleted);
                    FileUpload = null;
                }
            }
            /// <summary>
            /// This function is used to make a download request
            /// </summary>
            /// <param name="url"></param>
            /// <param name="saveas"></param>
            /// <param name="AuthenticationCookie"></param>
            public void AppendDownload(string url, string saveas, System.Net.CookieCollection AuthenticationCookie)
            {
                // The identity is the index this entry is about to take in FileQueue, which keeps
                // identity and index equal as long as entries are only appended.
                FileDownload item = new FileDownload(FileQueue.Count, url, saveas, AuthenticationCookie);
                item.GetTransferStatus += new FileDownload.TransferProgress(GetTransferStatus);
                item.OnCompleted += new FileDownload.WorkCompleted(OnCompleted);
                item.RaiseException += new FileDownload.ThreadException(Download_RaiseException);

                FileTransferStore filetransferstore = new FileTransferStore();
                filetransferstore.TransferItem = item;
                filetransferstore.Direction = Direction.Download;
                // The name and directory are kept apart. The list view shows only the name, and
                // CancelTransfers_Click recombines them to delete a partial file.
                filetransferstore.filename = Path.GetFileName(saveas);
                filetransferstore.fullpath = Path.GetDirectoryName(saveas);
                FileQueue.Add(filetransferstore);

            }

            /// <summary>
            /// Handles errors from both downloads and uploads, because AppendUpload hooks it to
            /// FileUpload.OnError too. With no OnException subscriber, TransferError is not set.
            /// </summary>
            private void Download_RaiseException(int identity, Exception ex)
            {
                if (OnException == null)
                    return;
                FileTransferStore store = (FileTransferStore)FileQueue[identity];
                store.TransferError = true;
                OnException(identity, ex);
            }
            /// <summary>
            /// This method is used to make an upload request to a Filed transfer queue
            /// </summary>
            /// <param name="WebServiceCallBack"></param>
            /// <param name="UploadFilename"></param>
            public void AppendUpload(UploadChunk WebServiceCallBack, string UploadFilename)
            {
                // Same identity rule as AppendDownload: the new index in FileQueue.
                FileUpload item = new FileUpload(FileQueue.Count, WebServiceCallBack, UploadFilename);
                item.GetTransferStatus += new FileUpload.TransferProgress(GetTransferStatus);
                item.OnCompleted += new FileUpload.WorkCompleted(OnCompleted);
                item.OnError += new RaiseException(Download_RaiseException);
                FileTransferStore filetransferstore = new FileTransferStore();
                filetransferstore.Direction = Direction.Upload;

                filetransferstore.TransferItem = item;
                // For uploads the full path given is stored as filename and fullpath stays null.
                // The list view therefore shows the whole path.
                filetransferstore.filename = UploadFilename;

                FileQueue.Add(filetransferstore);
            }


            /// <summary>
            /// Marks the entry Completed before telling the form. AssignWorker counts Completed
            /// flags to decide whether the queue has finished, so the order matters.
            /// </summary>
            private void OnCompleted(int identity)
            {
                if (AssignWork == null)
                    return;
                FileTransferStore store = (FileTransferStore)FileQueue[identity];
                store.Completed = true;
                AssignWork(identity);
            }

            /// <summary>
            /// Stores the latest status on the entry, which the form's overall calculation reads,
            /// then raises the event only if the last raise is older than the interval.
            /// </summary>
            private void GetTransferStatus(int identity, FileTransfer.TransferStatus e)
            {
                if (OnUpdateProgress == null)
                    return;
                FileTransferStore store = (FileTransferStore)FileQueue[identity];

                store.Progress = e;
                DateTime timenow = (DateTime.Now);
                // A tick is 100 nanoseconds, so 100 ticks is 10 microseconds.
                // LastTransferStatusUpdate is shared by all entries, so the interval applies
                // across the whole queue, not per file.
                if (timenow.Ticks > LastTransferStatusUpdate + 100)
                {
                    LastTransferStatusUpdate = DateTime.Now.Ticks;
                    OnUpdateProgress(identity, e);
                }
            }

            public int Count
            {
                get { return FileQueue.Count; }
            }

            /// <summary>
            /// Holds a single queued transfer and its state.
            /// </summary>
            public class FileTransferStore
            {
                public object TransferItem;
                /// <summary>
                /// Null until the first progress report is stored. The form counts an entry with
                /// null Progress as queued.
                /// </summary>
                public FileTransfer.TransferStatus Progress = null;
                public FileTransfer.Direction Direction;
                public bool Completed = false;
                /// <summary>
                /// Set by the form when a worker is started for this entry. The form skips entries
                /// with this flag when handing out work.
                /// </summary>
                public bool Pending = false;
                public string filename;
                /// <summary>
                /// Set only for downloads. Uploads keep their whole path in filename.
                /// </summary>
                public string fullpath;
                public bool TransferError = false;
            }


            public delegate void WorkCompleted(int identity);
            public delegate void UpdateProgress(int identity, FileTransfer.TransferStatus e);
            public delegate void RaiseException(int identity, Exception ex);
            /// <summary>
            /// Called once per chunk with the file's name without directory, the chunk bytes, and
            /// the file offset where the chunk starts.
            /// </summary>
            public delegate void UploadChunk(string FileName, byte[] buffer, long Offset);

            /// <summary>
            /// Class to manage a file upload.
            /// </summary>
            internal class FileUpload
            {
                private string LocalFilePath;

                int identity;

                public event UploadChunk GetUploadChunk;
                public event FileTransfer.RaiseException OnError;
                public event TransferProgress GetTransferStatus;
                public event WorkCompleted OnCompleted;

                /// <summary>
                /// 4 KB. It is passed as the upper bound to CalculateChunkSize, which also uses 4
                /// KB as its lower bound.
                /// </summary>
                private long MaxRequestLength = Convert.ToInt64(4 * 1024);
                public FileUpload(int identity, UploadChunk WebServiceCallBack, string UploadFilename)
                {
                    this.identity = identity;
                    this.GetUploadChunk = WebServiceCallBack;
                    this.LocalFilePath = UploadFilename;
                }

                public delegate void TransferProgress(int identity, FileTransfer.TransferStatus e);
                public delegate void WorkCompleted(int identity);

                /// <summary>
                /// Upload failures, including giving up after too many retries, go to OnError
                /// first.
                /// </summary>
                public void DoWork()
                {
                    try
                    {
                        Upload();
                    }
                    catch (Exception ex)
                    {
                        if (OnError != null)
                            OnError(identity, ex);
                    }
                    // Completion is reported whether Upload succeeded or threw. An upload that
                    // gives up is marked Completed and also sets TransferError.
                    OnCompleted(identity);
                }


                /// <summary>
                /// Reads the file in chunks and passes each to the callback at its offset. A chunk
                /// whose callback throws is re-read and sent again from the same position. After 50
                /// failed sends in total, not necessarily in a row, the upload gives up.
                /// </summary>
                private void Upload()
                {
                    int retrys = 0;
                    int uploadexceptions = 0;
                    long Offset = 0;

                    // The first chunk is 16 KB. It may be changed on the second pass of each
                    // 15-pass cycle.
                    int ChunkSize = 16 * 1024;
                    byte[] buffer = new byte[ChunkSize];
                    long totallength = (new System.IO.FileInfo(LocalFilePath)).Length;

                    // Get a data stream from the target file...
                    System.IO.FileStream fsSource = new FileStream(LocalFilePath, FileMode.Open, FileAccess.Read);
                    fsSource.Position = Offset;

                    int bytesRead;
                    DateTime start = DateTime.Now;
                    do
                    {
                        // Read a chunk of bytes from the file...
                        bytesRead = fsSource.Read(buffer, 0, ChunkSize);
                        // A short read happens at the end of the file. The buffer is cut to the
                        // bytes actually read, so the callback never sees stale data from the
                        // previous chunk.
                        if (bytesRead != buffer.Length)
                        {
                            ChunkSize = bytesRead;
                            byte[] remainingBytes = new byte[bytesRead];
                            System.Array.Copy(buffer, remainingBytes, bytesRead);
                            buffer = remainingBytes;

                        }

                        // An empty read ends the loop without a final callback. An empty file
                        // therefore makes no callback and sends no progress report.
                        if (buffer.Length == 0)
                            break;
                        bool errored = false;

                        try
                        {
                            this.GetUploadChunk(System.IO.Path.GetFileName(LocalFilePath), buffer, Offset);

                            // retrys counts every pass, failed or not. The timer restarts on the
                            // pass before each recalculation.
                            if ((retrys % 15) == 0)
                            {
                                //recalculate every 15 retrys
                                start = DateTime.Now;
                            }
                            // The chunk size is recalculated from how long roughly one send took
                            // since the timer restarted.
                            if ((retrys % 15) == 1)
                            {
                                //second iteration
                                ChunkSize = CalculateChunkSize(ChunkSize, start, MaxRequestLength);
                                buffer = new byte[ChunkSize];
                            }
                            Offset += bytesRead;
                            if (GetTransferStatus != null)
                                GetTransferStatus(identity, new FileTransfer.TransferStatus(totallength, Offset, ChunkSize, LocalFilePath));
                        }
                        catch (Exception ex)
                        {
                            // Rewinds the file so the next read yields the same bytes. Offset is
                            // not advanced, because that happens only after a successful send.
                            fsSource.Position -= bytesRead;
                            uploadexceptions++;
                            if (uploadexceptions >= 50)
                            {
                                fsSource.Close();
                                throw new Exception("Upload failed - too many retries", ex);
                            }
                        }
                        retrys++;

                    }
                    while (bytesRead > 0);

                    fsSource.Close();
                }
                /// <summary>
                /// Turns the measured speed into the number of bytes that would take about two
                /// seconds, then clamps it between 4096 and MaxRequestLength. For example, 16384
                /// bytes in 500 ms is about 32.8 bytes per ms, or 65536 bytes per two seconds. With
                /// MaxRequestLength at 4096, both bounds are 4096, so the result is 4096 for any
                /// speed.
                /// </summary>
                private int CalculateChunkSize(int ChunkSize, DateTime StartTime, long MaxRequestLength)
                {
                    double ElapsedTime = DateTime.Now.Subtract(StartTime).TotalMilliseconds;
                    double perms = ChunkSize / ElapsedTime;
                    double seconds = perms * 2 * 1000;
                    return (int)Math.Min(MaxRequestLength, Math.Max(1024 * 4, seconds));
                }
            }

            /// <summary>
            /// This is the work class used to manage a HTTP Web request download
            /// This downloads files as a series of chunks to provide a progress report during the 
            /// transfer. If during a chunk the transfer fails then a new chunk is requested.
            /// It is safe to abort a running thread using this code.
            /// </summary>
            internal class FileDownload
            {
                private string url;
                private string SaveAs;
                private System.Net.CookieCollection Authentication;
                int identity;
                public event TransferProgress GetTransferStatus;
                public event ThreadException RaiseException;
                public event WorkCompleted OnCompleted;


                public FileDownload(int identity, string url, string SaveAs, System.Net.CookieCollection Authentication)
                {
                    this.identity = identity;
                    this.url = url;
                    this.SaveAs = SaveAs;
                    this.Authentication = Authentication;
                }

                public delegate void TransferProgress(int identity, FileTransfer.TransferStatus e);
                public delegate void ThreadException(int identity, Exception ex);
                public delegate void WorkCompleted(int identity);

                /// <summary>
                /// Both paths end in OnCompleted, so a failed download is still reported as
                /// complete, after RaiseException has marked it as an error.
                /// </summary>
                public void DoWork()
                {
                    try
                    {
                        Download();
                        if (OnCompleted != null)
                            OnCompleted(identity);
                    }
                    catch (Exception ex)
                    {
                        if (RaiseException != null)
                            RaiseException(identity, ex);
                        if (OnCompleted != null)
                            OnCompleted(identity);
                    }
                }
                private void Download()
                {
                    // The proxy comes from the application's settings for the URL. Auto-redirect
                    // is allowed.
                    System.Net.HttpWebRequest req = (System.Net.HttpWebRequest)WebRequest.Create(url);
                    req.AllowAutoRedirect = true;
                    req.Proxy = Utilities.SetupProxyAccessAsRequired(url);
                    // The authentication cookies are sent only when supplied. Otherwise no cookie
                    // container is attached.
                    if (Authentication != null)
                    {
                        req.CookieContainer = new CookieContainer();
                        req.CookieContainer.Add(Authentication);
                    }
                    // HttpWebRequest.GetResponse throws a WebException for error status codes.
                    // That exception reaches DoWork's catch before any file is created.
                    HttpWebResponse response = (HttpWebResponse)req.GetResponse();

                    // FileMode.Create creates or truncates the target before the response is
                    // checked. A rejected response therefore still leaves an empty file behind.
                    FileStream fs = new FileStream(this.SaveAs, System.IO.FileMode.Create);
                    System.IO.Stream stream = response.GetResponseStream();

                    try
                    {
                        // These two checks report the error directly and return without throwing.
                        // DoWork then raises OnCompleted once, through its normal path.
                        if (response.StatusCode != HttpStatusCode.OK)
                        {
                            RaiseException(identity, new Exception(("The server returned an invalid response \"" + response.StatusCode.ToString()
                                + "\"\r\n\r\n" + response.StatusDescription)));
                            stream.Close();
                            return;
                        }

                        // An HTML body usually means an error or login page instead of the file,
                        // so it is refused.
                        if (response.ContentType.Contains("text/html"))
                        {
                            RaiseException(identity, new Exception("The content type of the file is unexpected " + response.ContentType));
                            stream.Close();
                            return;
                        }
                        // ContentLength is -1 when the server sends none. The stream is then read
                        // until it ends.
                        long length = response.ContentLength;
                        long total = 0;
                        int recieved;
                        // Reads are at most 10000 bytes each.
                        byte[] buffer = new byte[10000];

                        // With a known length the loop stops when the count reaches zero. With an
                        // unknown length (-1) the count only grows more negative, so the loop ends
                        // only at an empty read.
                        while (length != 0)
                        {
                            // Read the bytes from the input file.
                            recieved = stream.Read(buffer, 0, 10000);
                            // The stream ends early when the server closes before the declared
                            // length has come; that is an error, not a whole file.
                            if (recieved == 0 && length > 0)
                                throw new IOException("The server closed the connection " + length + " bytes before the end of the file.");
                            if (recieved == 0)
                                break;
                            fs.Write(buffer, 0, recieved);
                            buffer = new byte[10000];
                            length -= recieved;
                            total += recieved;
                            // When the length is unknown, the bytes received so far are reported
                            // as the file size, so the row shows 100%.
                            GetTransferStatus(identity, new FileTransfer.TransferStatus(response.ContentLength < 0 ? total : response.ContentLength, total, 10000, SaveAs));
                        }
                    }
                    catch
                    {
                        //returns the exception on.
                        throw;

                    }
                    finally
                    {
                        // Both streams are closed on success, on an early return and on any
                        // exception.
                        fs.Close();
                        stream.Close();
                    }
                }//download for FTP/HTTP

            }
            /// <summary>
            /// Class to return the transfer status, gets around the problem of too many radial events
            /// </summary>
            public sealed class TransferStatus
            {
                private long FileSize;
                private long Offset;
                /// <summary>
                /// Holds the chunk size passed in, not a measured rate.
                /// </summary>
                private long TransferRate;
                private string FileName;
                internal TransferStatus(long FileSize, long Offset, long ChunkSize, string FileName)
                {
                    this.FileSize = FileSize;
                    this.Offset = Offset;
                    this.TransferRate = ChunkSize;
                    this.FileName = FileName;
                }

                /// <summary>
                /// Returns 0 when nothing has moved or the size is zero, which avoids dividing by
                /// zero. Otherwise the percentage is truncated: 2500 of 10000 gives 25.
                /// </summary>
                public int PercentageTransfered
                {
                    get
                    {
                        if (Offset == 0 || FileSize == 0)
                            return 0;
                        return (int)(((decimal)Offset / (decimal)FileSize) * 100);
                    }
                }
                public long BytesTransfered
                {
                    get { return Offset; }
                }
                public string FormatBytesTransfered
                {
                    get
                    {
                        return FormatFileSize(Offset);
                    }
                }

                public long TotalFileSize
                {
                    get { return FileSize; }
                }
                public string FormatTotalFileSize
                {
                    get { return FormatFileSize(FileSize); }
                }
                public long BytesRemaining
                {
                    get { return FileSize - Offset; }
                }
                public string FormatBytesRemaining
                {
                    get
                    {
                        return FormatFileSize(FileSize - Offset);
                    }
                }
                /// <summary>
                /// Gets the current chunk size of the running upload or download, formatted
                /// </summary>
                public string FormatTransferRate
                {
                    get { return FormatFileSize(TransferRate); }

                }
                /// <summary>
                /// Gets the name of the file on the user side
                /// </summary>
                public string CurrentFilename
                {
                    get { return FileName; }

                }
                /// <summary>
                /// The thresholds are strict, so exactly 1024 prints "1024 Bytes". 2048 prints "2
                /// Kb" and 1572864 prints "1.50 Mb". Kb has no decimals, while Mb and Gb have two.
                /// </summary>
                public static string FormatFileSize(long bytes)
                {
                    if (bytes > (long)1073741824) return string.Format("{0:0.00} Gb", ((double)bytes / (long)1073741824));
                    else if (bytes > (long)1048576) return string.Format("{0:0.00} Mb", ((double)bytes / (long)1048576));
                    else if (bytes > (long)1024) return string.Format("{0:0} Kb", ((double)bytes / 1024));
                    else return string.Format("{0} Bytes", bytes);
                }


            }
        }
    }
}
