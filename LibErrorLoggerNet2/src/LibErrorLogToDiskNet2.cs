using System;
using System.Linq;
using System.Text;
using System.IO;
using System.Windows.Forms;
using System.Diagnostics;
using System.Runtime.InteropServices;

namespace LibErrorLoggerNet2
  {
  public class LibErrorLogToDiskNet2
    {
    static object ErrorLogLock = new object();
    /// <summary>
    /// Loggo qualcosa su disco
    /// </summary>
    /// <param name="Message">Il messaggio che deve comparire nel file</param>
    /// <param name="FlagStack">Impostare a true per inserire lo stack delle chiamate</param>
    public static bool Log(string Message, [Optional, DefaultParameterValue(true)] Boolean FlagStack ,[Optional, DefaultParameterValue("")] ref string strErrDescription)
      {
      bool flRet=false;  
      lock (ErrorLogLock)
        {
        string strLog;
        string strStackTrace = Environment.StackTrace;
        string procName = Application.ProductName;
        // Elimino la parte che riguarda qsto logger
        int cPos;
        // Environment.StackTrace also lists the logger's own frames, so they are cut off after the
        // last Log frame; if no Log frame is found the whole trace is kept.
        cPos = strStackTrace.LastIndexOf(".LibErrorLogToDiskNet2.Log");
        if (cPos >= 0)
          {
          // Taglio fino alla prima \n (escludendo la prima)
          cPos = strStackTrace.IndexOf("\r\n", cPos);
          if (cPos >= 0)
            {
            // The kept text starts with "\r\n", so an appended trace begins on its own line after
            // the message.
            strStackTrace = strStackTrace.Substring(cPos);
            // Taglio poi dal primo riferimento al nome dell'eseguibile
            cPos = strStackTrace.LastIndexOf(procName);
            // Lines after the last frame that mentions the product name are dropped; a match at
            // position 0 is ignored and then the trace is not trimmed at the end.
            if (cPos > 0)
              {
              cPos = strStackTrace.IndexOf("\r\n", cPos);
              if (cPos > 0)
                strStackTrace = strStackTrace.Substring(0, cPos);
              }
            }
          }
        StringBuilder sbLog = new StringBuilder(20000);
        try 
          {
          sbLog.Append("\r\n");
          // DateTime.Now is read twice, so around midnight the date and time can come from
          // different moments.
          sbLog.Append(DateTime.Now.ToShortDateString()+" ");
          sbLog.Append(DateTime.Now.ToLongTimeString()+" - ");
          sbLog.Append(Message);
          if (FlagStack)
            sbLog.Append(strStackTrace);
          }
        finally
          {
          strLog=sbLog.ToString();
          sbLog=null;
          }
        string strFName,strFPath;
        strFName=string.Empty;
        strFPath = String.Empty;
        string strFlName = null;
        try
          {  
          strFPath=Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
          strFPath = System.IO.Path.Combine(strFPath, "ExampleVendor");
          string strProc = Application.ProductName.Trim();
          strFPath = System.IO.Path.Combine(strFPath, strProc);
          // Crea la dir
          if (!System.IO.Directory.Exists(strFPath))
            System.IO.Directory.CreateDirectory(strFPath);
          // Crea il filename da usare
          strFlName = "_" + DateTime.Now.Year.ToString("00")+"_" + DateTime.Now.Month.ToString("00")+"_" + DateTime.Now.Day.ToString("00");                  
          strFlName = System.IO.Path.GetFileName(Application.ExecutablePath) + strFlName;
          strFName=System.IO.Path.Combine(strFPath, strFlName);
          strFName += ".log";
          }        
        catch (System.Exception)
          {
          // ArgumentException: path = null
          // ArgumentException: path è una stringa vuota
          // ArgumentException: percorso non valido: deve contenere solo caratteri validi
          // PathTooLongException: percorso troppo lungo
          // DirectoryNotFoundException: directory non trovata
          // IOException: esiste già un file con lo stesso nome          
          throw new ApplicationException("Cannot write into directory '" + strFPath + "'");
          }
        // Folder failures are thrown to the caller, but write failures are caught below and come
        // back only as false plus strErrDescription.
        try
          {
          if (strFName != string.Empty)
            {
            // Apre appende e chiude
            StreamWriter myFile = System.IO.File.AppendText(strFName);
            try
              {
              myFile.WriteLine(strLog);
              flRet=true;
              }
            catch (System.Exception ex)
              {
              strErrDescription = "Log File [" + strFlName + "]: " + ex.Message;
              // This exception is caught by the outer handler, which overwrites strErrDescription
              // with the same text.
              throw new ApplicationException("Cannot write to error file '" + strFName + "'");
              }
            finally
              {
              // Close flushes and runs even when the write fails, so the file handle is always
              // released.
              myFile.Close();
              }
            }
          }
        catch (System.Exception ex)
          {
          // Estraggo il motivo        
          strErrDescription = "Log File [" + strFlName + "]: " + ex.Message;
          }
        }
        // flRet is true only when WriteLine completed.
        return flRet;      
      }
    }  

  }
