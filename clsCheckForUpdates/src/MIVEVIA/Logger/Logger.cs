/*
 * Appends timestamped messages to a per-program file under the common application data folder.
 * Errors go to a file ending in .error and carry the current stack trace, and status lines go to
 * one ending in .log. LogError, LogException and LogStatus all call Log, which builds the text,
 * makes sure the folder exists and appends it. If the folder cannot be created or the write fails,
 * the failure is swallowed and the message is lost.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Windows.Forms;

namespace MIVEVIA.Logger
{
    public class Logger
    {
        /// <summary>
        /// Log sets this after every write attempt that got past folder creation, even when that
        /// write failed. Nothing here resets it; read it through somethingAdded.
        /// </summary>
        public static bool locSomethingAdded = false;

        static Logger()
        {
        }

        public static bool somethingAdded
        {
            get 
            { 
                return locSomethingAdded; 
            }
        }

        public static void LogError(string message)
        {
            Log(message, 0);
        }

        /// <summary>
        /// Only the first inner exception is included, appended with no separator, so "Outer." and
        /// "Inner." give "Outer.Inner.". The text is logged as an error, so a stack trace follows
        /// it.
        /// </summary>
        public static void LogException(Exception ex)
        {
            string message = ex.Message;
            if (ex.InnerException != null)
            {
                message += ex.InnerException.Message;
            }
            Log(message, 0);
        }

        public static void LogStatus(string message)
        {
            Log(message, 1);
        }

        /// <summary>
        /// Category 0 writes an error entry and category 1 a status entry.
        /// </summary>
        private static void Log(string message, int category)
        {
            String localMessage = "";
            if (category != 2)
            {
                StringBuilder toDump = new StringBuilder(20000);
                try
                {
                    if (category != 2)
                    {
                        // The entry starts with a line break and WriteLine ends it with another,
                        // so entries in the file are separated by a blank line.
                        toDump.Append("\r\n");
                    }
                    toDump.Append(DateTime.Now.ToShortDateString() + " ");
                    toDump.Append(DateTime.Now.ToLongTimeString() + " - ");
                    if (category == 2)
                    {
                        toDump.Append(DateTime.Now.Millisecond.ToString() + " - ");
                    }
                    toDump.Append(message);
                    if (category == 0)
                    {
                        // aggiungo anche il dump dello Stack
                        string st= Environment.StackTrace;
                        // When the trace contains the marker text, everything up to the end of the
                        // line holding its last occurrence is dropped. Otherwise the full trace is
                        // appended.
                        int stStart = st.LastIndexOf("SNManager.Logger.Log");
                        if (stStart >= 0)
                        {
                            stStart = st.IndexOf("\r\n", stStart);
                            if (stStart >= 0)
                            {
                                st = st.Substring(stStart);
                            }
                        }
                        toDump.Append(st);
                    }
                    localMessage = toDump.ToString();
                }
                finally
                {
                    toDump = null;
                }
            }
            else
            {
                return;
            }

            // The path is built from common application data, a fixed folder name, ProductName,
            // then the executable's file name plus an extension, e.g. App.exe.error or
            // App.exe.log.
            string errfile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DalveRo");
            errfile = Path.Combine(errfile, Application.ProductName);
            if (!Directory.Exists(errfile))
            {
                try
                {
                    Directory.CreateDirectory(errfile);
                }
                catch (Exception)
                {
                    // Without the folder the message is dropped silently.
                    return;
                }
            }
            errfile = Path.Combine(errfile, Path.GetFileName(Application.ExecutablePath));
            switch (category)
            {
                case 0:
                    errfile += ".error";
                    break;
                case 1:
                    errfile += ".log";
                    break;
                default:
                    errfile += ".SqlLog";
                    break;
            }

            // A failed write raises an ApplicationException, which the outer handler catches and
            // discards. The Close in finally still releases the file first.
            try
            {
                StreamWriter w = File.AppendText(errfile);
                try
                {
                    try
                    {
                        w.WriteLine(localMessage);
                    }
                    catch (Exception)
                    {
                        throw new ApplicationException("Cannot write to error file '" + errfile + "'");
                    }
                }
                finally
                {
                    w.Close();
                    w = null;
                }
            }
            catch (Exception)
            {
            }

            locSomethingAdded = true;
        }

        /// <summary>
        /// Each byte becomes a space plus two upper-case hex digits, so 0x0A, 0xFF gives " 0A FF",
        /// with a leading space.
        /// </summary>
        public static string BinToHex(byte[] theBin)
        {
            StringBuilder res = new StringBuilder(theBin.Length * 3);
            foreach (byte b in theBin)
            {
                res.Append(" ");
                res.Append(b.ToString("X2"));
            }
            return res.ToString();
        }
    }
}
