/*
 * Gives a background job a small API for reporting status to the window that runs it. Each call
 * packs one kind of update into a ProcessingInfo and sends it through
 * BackgroundWorker.ReportProgress. The ProcessingInfo's Elements flags name the fields that carry
 * data, and the receiver reads only those fields.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner
{
	public class BackgroundTask
	{
		/// <summary>
		/// Work code should poll this and return early, because a cancel request only sets the
		/// flag.
		/// </summary>
		public bool CancellationPending { get { return Worker.CancellationPending; } }

		public BackgroundWorker Worker { get; set; }

		public BackgroundTask(BackgroundWorker worker)
		{
			Worker = worker;
		}

		public void SetAction(string action, string details = "")
		{
			ProcessingInfo info = new ProcessingInfo(action, details);
			// -1 marks the percentage argument as unused, since the payload carries the update.
			// ReportProgress throws unless the worker has progress reporting enabled.
			Worker.ReportProgress(-1, info);
		}

		public void SetDetails(string details)
		{
			ProcessingInfo info = new ProcessingInfo();
			info.Details = details;
			info.Elements = ProcessingInfoElements.Details;
			Worker.ReportProgress(-1, info);
		}

		public void SetProgress(int percent)
		{
			ProcessingInfo info = new ProcessingInfo(percent);
			// Here the percentage is also passed directly, so a receiver that ignores the payload
			// still gets it.
			Worker.ReportProgress(percent, info);
		}

		public void SetProgress(int currentItem, int totalItems)
		{
			ProcessingInfo info = new ProcessingInfo(currentItem, totalItems);
			Worker.ReportProgress(-1, info);
		}

		public void DisableCancel()
		{
			ProcessingInfo info = new ProcessingInfo(ProcessingInfoElements.DisableCancel);
			Worker.ReportProgress(-1, info);
		}

		public void SetProgressStyle(ProgressBarStyle style)
		{
			ProcessingInfo info = new ProcessingInfo(style);
			Worker.ReportProgress(-1, info);
		}
	}

	internal class ProcessingInfo
	{
		public ProcessingInfoElements Elements { get; set; }
		public string Action { get; set; }
		public string Details { get; set; }
		public int Percent { get; set; }
		public int CurrentItem { get; set; }
		public int TotalItems { get; set; }
		public ProgressBarStyle ProgressStyle { get; set; }

		public ProcessingInfo()
		{
			Elements = ProcessingInfoElements.None;
		}

		public ProcessingInfo(ProcessingInfoElements elemnts)
		{
			Elements = elemnts;
		}

		public ProcessingInfo(string action, string details)
		{
			Action = action;
			Details = details;
			Elements = ProcessingInfoElements.Action | ProcessingInfoElements.Details;
		}

		public ProcessingInfo(int percent)
		{
			Percent = percent;
			Elements = ProcessingInfoElements.Percent;
		}

		public ProcessingInfo(int currentItem, int totalItems)
		{
			CurrentItem = currentItem;
			TotalItems = totalItems;
			Elements = ProcessingInfoElements.CurrentItem | ProcessingInfoElements.TotalItems;
		}

		public ProcessingInfo(ProgressBarStyle style)
		{
			ProgressStyle = style;
			Elements = ProcessingInfoElements.ProgressStyle;
		}

		/// <summary>
		/// True when at least one argument has all its bits set in Elements; an empty argument list
		/// gives false. With Elements = CurrentItem|TotalItems, HasAny(Percent, CurrentItem) is
		/// true.
		/// </summary>
		public bool HasAny(params ProcessingInfoElements[] values)
		{
			foreach (ProcessingInfoElements value in values)
			{
				if ((Elements & value) == value)
					return true;
			}
			return false;
		}

		/// <summary>
		/// True only when every argument is fully present, and an empty list gives true. For the
		/// same Elements, HasAll(CurrentItem, Percent) is false.
		/// </summary>
		public bool HasAll(params ProcessingInfoElements[] values)
		{
			foreach (ProcessingInfoElements value in values)
			{
				if ((Elements & value) != value)
					return false;
			}
			return true;
		}
	}
}
