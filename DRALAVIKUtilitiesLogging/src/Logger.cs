using System;
using System.IO;
using System.Windows.Forms;

namespace DRALAVIK.Utilities.Logging
{
    /// <summary>
    /// Writes each message to the console and appends it to DRALAVIK.log in the temp folder.
    /// ShowExceptionMessage also shows the message in a box, but only where a user can answer it
    /// (a display and an interactive standard input), so runs without a user never wait on it.
    /// </summary>
    public static class Logger
    {
        static readonly string LogFile = Path.Combine(Path.GetTempPath(), "DRALAVIK.log");

        public static void LogAndPrint(string message)
        {
            string line = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + message;
            Console.WriteLine(message);
            try { File.AppendAllText(LogFile, line + Environment.NewLine); }
            catch (IOException) { }
            catch (UnauthorizedAccessException) { }
        }

        public static void LogAndPrint(Exception ex)
        {
            LogAndPrint(ex.ToString());
        }

        public static void ShowExceptionMessage(Exception ex)
        {
            ShowExceptionMessage("", ex);
        }

        public static void ShowExceptionMessage(string message, Exception ex)
        {
            string text = (message == "" ? "" : message + Environment.NewLine) + ex.Message;
            LogAndPrint(text);
            LogAndPrint(ex);
            bool userPresent = Environment.UserInteractive && !Console.IsInputRedirected
                && (Environment.OSVersion.Platform == PlatformID.Win32NT || Environment.GetEnvironmentVariable("DISPLAY") != null);
            if (userPresent)
                MessageBox.Show(text, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }
}
