/*
 * Runs a caller-supplied job on a BackgroundWorker while showing a modal progress window.
 * PerformTask wires the worker's events, starts it and blocks in ShowDialog. The job, raised
 * through TaskPerforming on the worker thread, reports status via BackgroundTask, and the window
 * updates its labels and bar on the UI thread. On completion the outcome is stored, mapped to a
 * DialogResult, and the window closes, which returns control to PerformTask.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner
{
	public delegate void BackgroundTaskHandler(BackgroundTask task, DoWorkEventArgs args);

	public class ProcessingDialog : Form
	{
		private Panel pnlContainer;
		private ProgressBar barProgress;
		private Label lblDetails;
		private Label lblPercent;
		private Label lblAction;
		private Button btnCancel;


		public event BackgroundTaskHandler TaskPerforming = null;
		public BackgroundWorker Worker { get; set; }
		public object WorkerResult { get; set; }
		public Exception WorkerError { get; set; }

		private IContainer components = null;

		public ProcessingDialog(bool reportProgress, bool supportsCancellation)
		{
			InitializeComponent();
			Worker = new BackgroundWorker();
			Worker.WorkerReportsProgress = reportProgress;
			Worker.WorkerSupportsCancellation = supportsCancellation;

			lblAction.Text = "";
			lblDetails.Text = "";
			lblPercent.Text = "";
		}

		/// <summary>
		/// Runs on the worker thread, and with no subscriber the job ends at once with a null
		/// result. A cancel request still pending when the job returns becomes e.Cancel, so
		/// completion reports Cancelled rather than OK.
		/// </summary>
		protected void OnTaskPerforming(DoWorkEventArgs e)
		{
			if (TaskPerforming == null)
				return;
			TaskPerforming(new BackgroundTask(Worker), e);
			if (Worker.CancellationPending)
				e.Cancel = true;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Handlers stay attached only for one call and are removed after the window closes, so
		/// reusing the instance does not fire them twice. The worker must be idle, since
		/// RunWorkerAsync throws while it is busy.
		/// </summary>
		public DialogResult PerformTask(IWin32Window parent = null, object args = null, string action = "Processing...", string caption = "Processing...")
		{
			DialogResult = DialogResult.None;
			WorkerResult = null;
			WorkerError = null;

			lblAction.Text = action;
			Text = caption;
			lblPercent.Text = "";
			lblDetails.Text = "";
			barProgress.Value = 0;
			barProgress.Style = ProgressBarStyle.Marquee;

			Worker.DoWork += Worker_DoWork;
			Worker.RunWorkerCompleted += Worker_RunWorkerCompleted;
			if (Worker.WorkerReportsProgress)
				Worker.ProgressChanged += Worker_ProgressChanged;

			btnCancel.Enabled = Worker.WorkerSupportsCancellation;
			Worker.RunWorkerAsync(args);

			DialogResult result = ShowDialog();

			Worker.DoWork -= Worker_DoWork;
			Worker.RunWorkerCompleted -= Worker_RunWorkerCompleted;
			if (Worker.WorkerReportsProgress)
				Worker.ProgressChanged -= Worker_ProgressChanged;

			return result;
		}

		private void Worker_DoWork(object sender, DoWorkEventArgs e)
		{
			OnTaskPerforming(e);
		}

		/// <summary>
		/// Cancellation is checked before errors. On success, WorkerResult holds whatever the job
		/// stored in e.Result.
		/// </summary>
		private void Worker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			if (e.Cancelled)
				DialogResult = DialogResult.Cancel;
			else if (e.Error != null)
			{
				WorkerError = e.Error;
				DialogResult = DialogResult.Abort;
			}
			else
			{
				DialogResult = DialogResult.OK;
				WorkerResult = e.Result;
			}

			Close();
		}

		/// <summary>
		/// Updates arriving after Cancel is pressed are ignored, so the "Cancelling..." state stays
		/// visible. A bare percentage outside 0–100 is skipped.
		/// </summary>
		private void Worker_ProgressChanged(object sender, ProgressChangedEventArgs e)
		{
           
			BackgroundWorker worker = sender as BackgroundWorker;
			if (worker.CancellationPending)
				return;
			ProcessingInfo message = e.UserState as ProcessingInfo;

			if (message == null)
			{
				if (e.ProgressPercentage >= 0 && !(e.ProgressPercentage > 100))
				{
					barProgress.Maximum = 100;
					barProgress.Value = e.ProgressPercentage;
					lblPercent.Text = string.Format("{0}%", e.ProgressPercentage);
				}
			}
			else
			{
				if (message.HasAny(ProcessingInfoElements.DisableCancel))
					btnCancel.Enabled = false;
				if (message.HasAny(ProcessingInfoElements.ProgressStyle))
					barProgress.Style = message.ProgressStyle;
				if (message.HasAny(ProcessingInfoElements.Action))
					lblAction.Text = message.Action;
				if (message.HasAny(ProcessingInfoElements.Details))
					lblDetails.Text = message.Details;
				if (message.HasAny(ProcessingInfoElements.Percent))
				{
					barProgress.Maximum = 100;
					barProgress.Value = message.Percent;
				}
				if (message.HasAll(ProcessingInfoElements.CurrentItem, ProcessingInfoElements.TotalItems))
				{
					// Maximum is set before Value, so an item index above the old maximum still
					// fits the range.
					barProgress.SuspendLayout();
					barProgress.Value = 0;
					barProgress.Maximum = message.TotalItems;
					barProgress.Value = message.CurrentItem;
					barProgress.ResumeLayout();
				}
				else
				{
					if (message.HasAny(ProcessingInfoElements.TotalItems))
						barProgress.Maximum = message.TotalItems;
					if (message.HasAny(ProcessingInfoElements.CurrentItem))
						barProgress.Value = message.CurrentItem;
				}

				if (message.HasAny(ProcessingInfoElements.Percent, ProcessingInfoElements.CurrentItem, ProcessingInfoElements.TotalItems))
				{
					barProgress.Style = ProgressBarStyle.Continuous;
					// The shown percentage comes from the bar itself: Value 30 of Maximum 120
					// gives 25%, and a zero Maximum gives 0%.
					int progress = barProgress.Maximum > 0 ? (100 * barProgress.Value)/barProgress.Maximum : 0;
					lblPercent.Text = string.Format("{0}%", progress);
				}
			}
		}

		private void btnCancel_Click(object sender, EventArgs e)
		{
			// This only requests cancellation; the window closes once the job sees
			// CancellationPending and returns.
			Worker.CancelAsync();
			btnCancel.Enabled = false;
			lblAction.Text = "Cancelling...";
			lblPercent.Text = "";
			lblDetails.Text = "";
			barProgress.Style = ProgressBarStyle.Marquee;
		}

		private void InitializeComponent()
		{
			this.pnlContainer = new Panel();
			this.btnCancel = new Button();
			this.barProgress = new ProgressBar();
			this.lblDetails = new Label();
			this.lblPercent = new Label();
			this.lblAction = new Label();
			this.pnlContainer.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlContainer
			// 
			this.pnlContainer.Controls.Add(this.btnCancel);
			this.pnlContainer.Controls.Add(this.barProgress);
			this.pnlContainer.Controls.Add(this.lblDetails);
			this.pnlContainer.Controls.Add(this.lblPercent);
			this.pnlContainer.Controls.Add(this.lblAction);
			this.pnlContainer.Dock = DockStyle.Fill;
			this.pnlContainer.Location = new Point(0, 0);
			this.pnlContainer.Name = "pnlContainer";
			this.pnlContainer.Size = new Size(354, 140);
			this.pnlContainer.TabIndex = 1;
			this.pnlContainer.Text = "panel1";
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			this.btnCancel.Location = new Point(269, 114);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new Size(75, 23);
			this.btnCancel.TabIndex = 2;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.Click += new EventHandler(this.btnCancel_Click);
			// 
			// barProgress
			// 
			this.barProgress.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.barProgress.Location = new Point(10, 34);
			this.barProgress.MarqueeAnimationSpeed = 20;
			this.barProgress.Name = "barProgress";
			this.barProgress.Size = new Size(337, 23);
			this.barProgress.TabIndex = 1;
			// 
			// lblDetails
			// 
			this.lblDetails.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			this.lblDetails.Location = new Point(9, 62);
			this.lblDetails.Name = "lblDetails";
			this.lblDetails.Size = new Size(338, 49);
			this.lblDetails.TabIndex = 0;
			this.lblDetails.Text = "label1";
			// 
			// lblPercent
			// 
			this.lblPercent.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.lblPercent.Location = new Point(286, 17);
			this.lblPercent.Name = "lblPercent";
			this.lblPercent.Size = new Size(58, 13);
			this.lblPercent.TabIndex = 0;
			this.lblPercent.Text = "label1";
			this.lblPercent.TextAlign = ContentAlignment.MiddleRight;
			// 
			// lblAction
			// 
			this.lblAction.Location = new Point(9, 17);
			this.lblAction.Name = "lblAction";
			this.lblAction.Size = new Size(271, 13);
			this.lblAction.TabIndex = 0;
			this.lblAction.Text = "label1";
			// 
			// ProcessingDialog
			// 
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.ClientSize = new Size(354, 140);
			this.ControlBox = false;
			this.Controls.Add(this.pnlContainer);
			this.MaximizeBox = false;
			this.MaximumSize = new Size(362, 174);
			this.MinimizeBox = false;
			this.MinimumSize = new Size(362, 174);
			this.Name = "ProcessingDialog";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterScreen;
			this.Text = "Processing..";
			this.pnlContainer.ResumeLayout(false);
			this.ResumeLayout(false);
		}
	}
}
