/*
 * Appends text to three log files kept beside the executable: console, error and calibration. The
 * files are emptied once, when the class is first used, so each run starts with empty logs. Every
 * write swallows I/O errors, so a failed write never reaches the caller.
 */
using System.IO;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner
{
	public static class FileUtility
	{
		static readonly string consoleLog;
		static readonly string errorLog;
        static readonly string calibLog;
  
		static FileUtility()
		{
			string dirName = Path.GetDirectoryName(Application.ExecutablePath);
			consoleLog = Path.Combine(dirName, "console.log");
			errorLog = Path.Combine(dirName, "error.log");
            calibLog = Path.Combine(dirName, "calib.log");

			try 
			{ 
				File.WriteAllText(consoleLog, ""); 
				File.WriteAllText(errorLog, ""); 
				File.WriteAllText(calibLog, ""); 
			}
			catch { }
		}

		public static void AppendConsoleLog(string text)
		{
			// No newline is added, so callers supply their own line breaks.
			try { File.AppendAllText(consoleLog, text); }
			catch { }
		}

		public static void AppendErrorLog(string text)
		{
			try { File.AppendAllText(errorLog, text); }
			catch { }
		}

        public static void AppendCalibLog(string text)
        {
            try { File.AppendAllText(calibLog, text); }
            catch { }
   		}
	}
}
