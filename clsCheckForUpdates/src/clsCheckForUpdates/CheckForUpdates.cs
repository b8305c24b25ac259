/*
 * Runs one update pass on a worker thread that the constructor starts. The pass connects to the
 * FTP server named in CheckForUpdatesInfos, lists each configured remote folder and downloads the
 * files that need it into the temporary folder. It then copies, renames or discards each file
 * according to the folder's UpdateFileType. A file is taken based on a version parsed from its
 * name, compared with the entry assembly's version, or on a FILELEVEL value read from INI-style or
 * XML content. Results go out through three events raised on the worker thread, and two flags
 * coordinate stopping with close().
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Xml;
using FluentFTP;
using System.Net;
using System.Threading.Tasks;
using System.Threading;
using System.IO;
using MIVEVIA.Logger;
using System.Windows.Forms;

namespace clsCheckForUpdates
{
    public class CheckForUpdates
    {
        const string ERR_OBJECT_CLOSED = "'CheckForUpdates' object already closed";

        #region propertyes and members

        /// <summary>
        /// Set as the last step of close(). After that, a second close() and the updateIndex getter
        /// only log an error.
        /// </summary>
        private bool locClosing;
        private CheckForUpdatesInfos locInfo;
        /// <summary>
        /// Counts the files whose download was started in this pass, including downloads that later
        /// fail. Read it through updateIndex.
        /// </summary>
        private int locUpdateIndex;

        /// <summary>
        /// Raised by close() and by the worker itself when a setup file is found. The worker checks
        /// it after each file and each folder, and the FTP polling loops cancel their pending
        /// operation when they see it.
        /// </summary>
        private bool locUpdateThreadStopRequest;
        /// <summary>
        /// The worker sets this to true as its final step, on both the normal and the exception
        /// path. close() cannot return before this happens.
        /// </summary>
        private bool locUpdateThreadStopStatus;

        #endregion propertyes and members

        #region event functions

        /// <summary>
        /// Raised with the file name and not_completed before each download. It is raised with an
        /// empty name and error_access_denied when a copy fails, and with an empty name and the
        /// final status or error_catched when the pass ends.
        /// </summary>
        public delegate void CheckingFileEventHandler(string fileName, EnumCheckStatus En_CheckStatus, string str_ErrorMessage);
        public event CheckingFileEventHandler onCheckingFile;

        /// <summary>
        /// Receives the remote names of the files copied into the local folders. It is raised once
        /// at the end, and only when that list is not empty.
        /// </summary>
        public delegate void SomethingUpdatedEventHandler(List<string> untatedfileNames);
        public event SomethingUpdatedEventHandler onSomethingUpdated;

        /// <summary>
        /// Receives the temporary-folder path of a setup file found or downloaded in this pass. The
        /// worker stops processing further files after raising it.
        /// </summary>
        public delegate void NewProgramVersionEvantHandler(string fileName);
        public event NewProgramVersionEvantHandler onNewProgramVersion;

        #endregion events function

        #region constructor
        /// <summary>
        /// The pass starts at once, so info must be complete before construction. The thread is
        /// created with default settings, which makes it a foreground thread: the process keeps
        /// running until the pass ends or is stopped.
        /// </summary>
        public CheckForUpdates(CheckForUpdatesInfos info)
        {
            locClosing = false;
            locUpdateThreadStopRequest = false;
            locUpdateThreadStopStatus = false;
            locInfo = info;
            locUpdateIndex = 0;

            Thread thread_AsycCheckForUpdate = new Thread(checkForUpdate);
            thread_AsycCheckForUpdate.Start();
        }
        #endregion constructor

        #region public functions

        /// <summary>
        /// Blocks the caller until the worker has finished, including any event handlers still
        /// running, since those run on the worker thread. The temporary folder is then removed only
        /// when empty, so a setup file kept there survives. The CheckForUpdatesInfos object must
        /// still be open here, because temporaryFolder is read again.
        /// </summary>
        public void close()
        {
            if (locClosing)
            {
                Logger.LogError(ERR_OBJECT_CLOSED);
                return;
            }

            // Keeps setting the stop request and yielding the time slice until the worker reports
            // it has stopped. There is no timeout.
            while (!locUpdateThreadStopStatus)
            {
                locUpdateThreadStopRequest = true;
                Thread.Yield();
            }

            DirectoryInfo temporaryFolder = new DirectoryInfo(locInfo.temporaryFolder);
            if (temporaryFolder.Exists && temporaryFolder.GetFileSystemInfos().Length == 0)
            {
                Directory.Delete(locInfo.temporaryFolder, true);
            }

            locClosing = true;
        }

        /// <summary>
        /// Number of downloads started so far. After close() it returns 0 and logs an error.
        /// </summary>
        public int updateIndex
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return 0;
                }
                return locUpdateIndex;
            }
        }
        #endregion public functions

        /// <summary>
        /// A single update pass, run on the worker thread. The outcome is reported only through
        /// events and locUpdateThreadStopStatus, and any exception ends the pass with
        /// error_catched.
        /// </summary>
        private void checkForUpdate()
        {
            EnumCheckStatus En_CheckStatus = EnumCheckStatus.undefined;
            bool containsFiles = false;
            string str_ErrorMessage = string.Empty;

            try
            {
                Thread.CurrentThread.Name = "Check for updates";

                List<string> untatedfileNames = new List<string>();

                // The running program's version is the reference for setup files and versioned
                // file names.
                Version program_version = Assembly.GetEntryAssembly().GetName().Version;
                if (!Directory.Exists(locInfo.temporaryFolder))
                {
                    Directory.CreateDirectory(locInfo.temporaryFolder);
                }

                DirectoryInfo temporaryFolder = new DirectoryInfo(locInfo.temporaryFolder);
                if (temporaryFolder.Exists)
                {
                    string[] temporaryExtensions = { "*.exe", "*.msi" };
                    foreach (string extension in temporaryExtensions)
                    {
                        foreach (FileInfo fi in temporaryFolder.GetFiles(extension))
                        {
                            if (getVersionFromFileName(fi.Name) <= program_version)
                            {
                                try
                                {
                                    File.Delete(fi.FullName);
                                }
                                catch (Exception ex)
                                {
                                    Logger.LogException(ex);
                                }
                            }
                        }
                    }
                }

                // connect returns only after its polling loop ends, and it returns the client even
                // when connecting failed, so IsConnected below is the real test. A null client and
                // a disconnected one both end with error_ftp_connection.
                Task<FluentFTP.FtpClient> task_FTPConnection = connect(locInfo.ftpUrl, locInfo.ftpUserName, locInfo.ftpPassword);
                FluentFTP.FtpClient ftp_Client = task_FTPConnection.Result; //-- Blocking call!!

                if (ftp_Client != null)
                {
                    if (ftp_Client.IsConnected)
                    {
                        foreach (CheckForUpdatesFolder subFolder in locInfo.subFolders)
                        {
                            // Folders marked factoryOnly are processed only on factory
                            // installations.
                            if (!subFolder.factoryOnly || locInfo.isFactory)
                            {
                                string localTemporaryFolder = locInfo.temporaryFolder;

                                string subLocalFolder = locInfo.localFolder;
                                string localSubFolderName = subFolder.localFolder;
                                // An empty or "." local subfolder means the main local folder
                                // itself. Otherwise the combined path is normalized through Uri,
                                // e.g. C:\App plus cfg gives C:\App\cfg.
                                if (localSubFolderName.Length > 0 && !localSubFolderName.Equals("."))
                                {
                                    subLocalFolder = new Uri(Path.Combine(subLocalFolder, localSubFolderName)).LocalPath;
                                }

                                Task<List<string>> task_From = getFilesList(ftp_Client, subFolder.remoteFolder.Trim(), subFolder.fileExtensions);
                                List<string> fileList = task_From.Result; //-- Blocking call!!
                                // One listed file in any folder is enough to avoid error_no_files.
                                // A failed or cancelled listing counts as an empty folder.
                                if (fileList.Count > 0)
                                {
                                    containsFiles = true;

                                    foreach (string fileName in fileList)
                                    {
                                        // fileNameDstToCompare is the same name inside the local
                                        // folder, and fileNameSrc is the download target in the
                                        // temporary folder. Every download goes to the temporary
                                        // folder first.
                                        string fileNameDstToCompare = Path.Combine(subLocalFolder, fileName);
                                        string fileNameSrc = Path.Combine(locInfo.temporaryFolder, fileName);

                                        string baseFileNameDst = "";
                                        string hiddenFileNameDst;
                                        // Names ending in _H before the extension are installed
                                        // without that suffix: settings_H.ini gets
                                        // hiddenFileNameDst settings.ini in the local folder. For
                                        // other names both destination paths are the same.
                                        if (IsHiddenFile(fileName))
                                        {
                                            baseFileNameDst = RemoveAttribName(fileName);
                                            hiddenFileNameDst = Path.Combine(subLocalFolder, baseFileNameDst);
                                        }
                                        else
                                        {
                                            hiddenFileNameDst = fileNameDstToCompare;
                                        }

                                        // needDowload starts true and filesWithVersionInside has
                                        // no case here, so those files are downloaded on every
                                        // pass and only judged later by their level.
                                        bool needDowload = true;
                                        switch (subFolder.fileType)
                                        {
                                            // A setup file already in the temporary folder is not
                                            // fetched again. Otherwise it is fetched only when its
                                            // name carries a version greater than the program's,
                                            // e.g. Prod_2_4_0.exe against 2.3.1.0.
                                            case UpdateFileType.setupFiles:
                                                if (File.Exists(fileNameSrc))
                                                {
                                                    needDowload = false;
                                                }
                                                else
                                                {
                                                    needDowload = false;
                                                    Version v = getVersionFromFileName(fileName);
                                                    if (v > program_version)
                                                        needDowload = true;
                                                }
                                                break;
                                            case UpdateFileType.filesWithCurrentVersionInTheName:
                                                if (File.Exists(fileNameSrc))
                                                {
                                                    needDowload = false;
                                                }
                                                else
                                                {
                                                    needDowload = false;
                                                    Version v = getVersionFromFileName(fileName);
                                                    if (v.Major == program_version.Major && v.Minor == program_version.Minor && v.Build == program_version.Build)
                                                        needDowload = true;
                                                }
                                                break;
                                            // A file that already exists locally is not fetched
                                            // again, so local changes to it persist.
                                            case UpdateFileType.filesWithoutVersion:
                                                if (File.Exists(fileNameDstToCompare))
                                                {
                                                    needDowload = false;
                                                }
                                                break;
                                        }

                                        if (needDowload)
                                        {
                                            // The file is counted and announced before the
                                            // transfer, so the count includes downloads that then
                                            // fail.
                                            locUpdateIndex++;
                                            En_CheckStatus = EnumCheckStatus.not_completed;
                                            if (onCheckingFile != null)
                                            {
                                                onCheckingFile(fileName, En_CheckStatus, str_ErrorMessage);
                                            }

                                            Task<bool> task_getFile = getFile(ftp_Client, subFolder.remoteFolder.Trim(), fileName, locInfo.temporaryFolder);
                                            task_getFile.Wait(); //-- Blocking call!!
                                            // getFile has already created the local file, so a
                                            // failed download leaves a partial file behind.
                                            // Deleting it keeps the File.Exists check below from
                                            // treating it as downloaded.
                                            if (!task_getFile.Result && File.Exists(fileNameSrc))
                                            {
                                                try
                                                {
                                                    File.Delete(fileNameSrc);
                                                }
                                                catch (Exception ex)
                                                {
                                                    Logger.LogException(ex);
                                                }
                                            }
                                            // Leaves the file loop at once; the folder loop then
                                            // breaks too.
                                            if (locUpdateThreadStopRequest)
                                                break;
                                        }

                                        // Reached after a successful download, or when a file of
                                        // this name is still in the temporary folder without a new
                                        // download.
                                        if (File.Exists(fileNameSrc))
                                        {
                                            //-- File alredy update
                                            bool needCopy = false;
                                            bool deleteSrc = true;
                                            switch (subFolder.fileType)
                                            {
                                                // The installer stays in the temporary folder and
                                                // the stop request ends the pass, so files listed
                                                // after it are not processed. A setup file left from
                                                // an earlier pass raises the same event again.
                                                case UpdateFileType.setupFiles:
                                                    deleteSrc = false;
                                                    locUpdateThreadStopRequest = true;
                                                    if (onNewProgramVersion != null)
                                                    {
                                                        onNewProgramVersion(fileNameSrc);
                                                    }
                                                    break;
                                                // Copied whenever a temporary copy exists; the
                                                // download decision above already skipped files
                                                // present locally.
                                                case UpdateFileType.filesWithoutVersion:
                                                    needCopy = true;
                                                    break;
                                                // Only a fresh download is installed; a copy merely
                                                // left in the temporary folder is just deleted. The
                                                // version suffix is cut from both names, so
                                                // Prod_2_3_1.xml lands as Prod.xml and replaces it
                                                // when the level check allows. This lets one remote
                                                // folder hold successive versions.
                                                case UpdateFileType.filesWithCurrentVersionInTheName:
                                                    if (needDowload)
                                                    {
                                                        fileNameSrc = removeVersionFromFileName(fileNameSrc, true); //-- Remove the version from the downloaded file name and ...
                                                        fileNameDstToCompare = removeVersionFromFileName(fileNameDstToCompare, false);  //-- ... and the corrisponding file in the current folder, to manage the progrees upgrade in the same ftp folder 

                                                        needCopy = true;
                                                        if (File.Exists(fileNameDstToCompare))
                                                        {
                                                            // The INI level is tried first, and the XML level
                                                            // only when the local file has no readable INI
                                                            // level. If the local level is unknown in both
                                                            // forms, the new file is copied. If it is known, an
                                                            // unreadable new level of -1 counts as older and the
                                                            // copy is skipped.
                                                            int oldLevel = getTextFileLevel(fileNameDstToCompare);
                                                            if (oldLevel >= 0)
                                                            {
                                                                if (getTextFileLevel(fileNameSrc) <= oldLevel)
                                                                {
                                                                    //-- The file to be copied is older or equal, no need to copy:
                                                                    needCopy = false;
                                                                }
                                                            }
                                                            else
                                                            {
                                                                oldLevel = getXmlFileLevel(fileNameDstToCompare);
                                                                if (oldLevel >= 0 &&
                                                                    getXmlFileLevel(fileNameSrc) <= oldLevel)
                                                                {
                                                                    //-- The file to be copied is older or equal, no need to copy:
                                                                    needCopy = false;
                                                                }
                                                            }
                                                        }
                                                    }
                                                    break;
                                                // Copied when the local file is missing. Otherwise
                                                // it is copied only when the new level is strictly
                                                // greater, e.g. local FILELEVEL 4 and downloaded 5.
                                                case UpdateFileType.filesWithVersionInside:
                                                    needCopy = true;
                                                    if (File.Exists(hiddenFileNameDst))
                                                    {
                                                        int oldLevel = getTextFileLevel(hiddenFileNameDst);
                                                        if (oldLevel >= 0)
                                                        {
                                                            if (getTextFileLevel(fileNameSrc) <= oldLevel)
                                                            {
                                                                //-- The file to be copied is older or equal, no need to copy:
                                                                needCopy = false;
                                                            }
                                                        }
                                                        else
                                                        {
                                                            // Unlike the versioned-name case, a local file whose
                                                            // level cannot be read in either form is not
                                                            // replaced.
                                                            oldLevel = getXmlFileLevel(hiddenFileNameDst);
                                                            if (oldLevel >= 0)
                                                            {
                                                                if (getXmlFileLevel(fileNameSrc) <= oldLevel)
                                                                {
                                                                    //-- The file to be copied is older or equal, no need to copy:
                                                                    needCopy = false;
                                                                }
                                                            }
                                                            else
                                                            {
                                                                //-- I can no determine the file level. No file update:
                                                                needCopy = false;
                                                            }
                                                        }
                                                    }
                                                    break;
                                            }

                                            if (needCopy)
                                            {
                                                // The local subfolder may not exist yet.
                                                if (!Directory.Exists(subLocalFolder))
                                                {
                                                    Directory.CreateDirectory(subLocalFolder);
                                                }

                                                try
                                                {
                                                    //-- Remove read-only file attribute
                                                    if (File.Exists(hiddenFileNameDst) && File.GetAttributes(hiddenFileNameDst) != FileAttributes.Normal)
                                                    {
                                                        File.SetAttributes(hiddenFileNameDst, FileAttributes.Normal);
                                                    }

                                                    // A hidden file is first renamed inside the
                                                    // temporary folder to its name without _H, then
                                                    // moved over the local file and marked Hidden.
                                                    // File.Move fails when the target exists, so each
                                                    // target is deleted first. RemoveAttribName returns
                                                    // just the file name here, so Path.Combine places it
                                                    // in the temporary folder.
                                                    if (IsHiddenFile(fileNameSrc))
                                                    {
                                                        string file_destination = RemoveAttribName(fileNameSrc);
                                                        string filename_temp = Path.Combine(localTemporaryFolder, file_destination);
                                                        if (File.Exists(filename_temp))
                                                            File.Delete(filename_temp);

                                                        File.Move(fileNameSrc, filename_temp);
                                                        if (File.Exists(hiddenFileNameDst))
                                                            File.Delete(hiddenFileNameDst);

                                                        File.Move(filename_temp, hiddenFileNameDst);
                                                        // Hidden becomes the file's only attribute.
                                                        File.SetAttributes(hiddenFileNameDst, FileAttributes.Hidden);
                                                    }
                                                    else
                                                    {
                                                        // Overwrites any existing local file.
                                                        File.Copy(fileNameSrc, fileNameDstToCompare, true);
                                                    }

                                                    // The remote name is recorded, including any version
                                                    // suffix or _H.
                                                    untatedfileNames.Add(fileName);
                                                }
                                                catch (Exception ex)
                                                {
                                                    // A failure while installing one file is logged and
                                                    // reported, and the pass continues with the next
                                                    // file. str_ErrorMessage keeps the message for later
                                                    // events.
                                                    Logger.LogException(ex);
                                                    En_CheckStatus = EnumCheckStatus.error_access_denied;
                                                    str_ErrorMessage = ex.Message;
                                                    if (onCheckingFile != null)
                                                    {
                                                        onCheckingFile("", En_CheckStatus, str_ErrorMessage);
                                                    }
                                                }
                                            }
                                            // The temporary copy is removed once processed, except
                                            // for setup files. After a hidden-file move it no
                                            // longer exists, and File.Delete does not throw for a
                                            // missing file.
                                            if (deleteSrc)
                                            {
                                                try
                                                {
                                                    File.Delete(fileNameSrc);
                                                }
                                                catch (Exception ex)
                                                {
                                                    Logger.LogException(ex);
                                                }
                                            }
                                        }

                                        if (locUpdateThreadStopRequest)
                                            break;
                                    }
                                }

                                if (locUpdateThreadStopRequest)
                                    break;
                            }
                        }
                        // The final status is one of three: no listed files, some files copied, or
                        // everything already current. A pass stopped by a setup file still gets
                        // one of these.
                        if (!containsFiles)
                        {
                            En_CheckStatus = EnumCheckStatus.error_no_files;
                        }
                        else
                        {
                            if (untatedfileNames.Count > 0)
                            {
                                En_CheckStatus = EnumCheckStatus.completed_OK_some_updated;
                            }
                            else
                            {
                                En_CheckStatus = EnumCheckStatus.completed_OK_already_updated;
                            }
                        }
                    }
                    else
                    {
                        En_CheckStatus = EnumCheckStatus.error_ftp_connection;
                    }
                }
                else
                {
                    En_CheckStatus = EnumCheckStatus.error_ftp_connection;
                }

                // An empty file name marks this as the end-of-pass report.
                if (onCheckingFile != null)
                {
                    onCheckingFile("", En_CheckStatus, str_ErrorMessage);
                }
                if (untatedfileNames.Count > 0)
                {
                    if (onSomethingUpdated != null)
                        onSomethingUpdated(untatedfileNames);
                }

                // Set only after the handlers above have returned, so close() also waits for them.
                locUpdateThreadStopStatus = true;

            }
            catch (Exception ex)
            {
                Logger.LogException(ex);
                En_CheckStatus = EnumCheckStatus.error_catched;
                locUpdateThreadStopStatus = true;
                if (onCheckingFile != null)
                {
                    onCheckingFile("", En_CheckStatus, str_ErrorMessage);
                }
            }
        }

        /// <summary>
        /// Returns everything after the first dot of the file name, e.g. data.tar.gz gives tar.gz.
        /// Without a dot, or with a leading dot, the whole name comes back.
        /// </summary>
        private string getMultiDottedExtension(string filename)
        {
            string fullFileName = Path.GetFileName(filename);
            int pos = fullFileName.IndexOf('.');
            if (pos > 0)
            {
                fullFileName = fullFileName.Substring(pos + 1);
            }
            return fullFileName;
        }

        /// <summary>
        /// Keeps the directory and the file name up to its first dot: C:\t\Prod_2_3_1.setup.exe
        /// gives C:\t\Prod_2_3_1. A name starting with a dot becomes empty, leaving just the
        /// directory.
        /// </summary>
        private string getFileNameWithoutMultiDottedExtension(string filename)
        {
            string dir = Path.GetDirectoryName(filename);
            string baseName = Path.GetFileName(filename);

            int pos = baseName.IndexOf('.');
            if (pos == 0)
            {
                baseName = "";
            }
            else if (pos > 0)
            {
                baseName = baseName.Substring(0, pos);
            }

            filename = Path.Combine(dir, baseName);
            return filename;
        }

        private Version getVersionFromFileName(string filename)
        {
            Version version = new Version(0, 0, 0, 0);
            int stringPos = 0;
            if (filename == null)
            {
                return version;
            }

            filename = getFileNameWithoutMultiDottedExtension(filename);
            string[] elem = filename.Split('_');
            if (elem.Length < 4)
            {
                return version;
            }

            // Accepted layouts, with ProductName Prod compared case-insensitively: Prod_2_3_1
            // gives 2.3.1; X_Prod_2_3_1 gives 2.3.1 through offset 1; X_Prod_Ver_2_3_1 gives 2.3.1
            // through offset 2. A matching first part always selects offset 0, so Prod_Ver_2_3_1
            // fails when parsing Ver.
            if (string.Compare(elem[0], Application.ProductName, true) != 0)
            {
                if (string.Compare(elem[1], Application.ProductName, true) != 0)
                {
                    //-- First or Second word must be the product name:
                    return version;
                }

                if (string.Compare(elem[2], "Ver", true) != 0)
                {
                    stringPos = 1;
                }
                else
                {
                    stringPos = 2;
                }
            }

            int major = 0;
            if (!int.TryParse(elem[1 + stringPos], out major))
            {
                return version;
            }
            int minor = 0;
            if (!int.TryParse(elem[2 + stringPos], out minor))
            {
                return version;
            }
            int build = 0;
            if (!int.TryParse(elem[3 + stringPos], out build))
            {
                return version;
            }

            version = new Version(major, minor, build, 0);
            return version;
        }

        /// <summary>
        /// Cuts the name at its first underscore and rebuilds it with the full multi-dot extension:
        /// C:\t\Prod_2_3_1.xml gives C:\t\Prod.xml. With renameFile the file is also renamed on
        /// disk. If that fails, e.g. because the target exists, the error is logged and the
        /// original path is returned, so the caller keeps using the unrenamed file.
        /// </summary>
        private string removeVersionFromFileName(string filename, bool renameFile)
        {
            if (filename == null)
            {
                return null;
            }

            string extension = getMultiDottedExtension(filename);
            string baseName = getFileNameWithoutMultiDottedExtension(filename);
            // The search starts at the file-name part, so underscores in the directory are not
            // used.
            int pos = baseName.IndexOf('_', baseName.Length - Path.GetFileName(baseName).Length);
            if (pos >= 0)
            {
                baseName = baseName.Substring(0, pos);
            }
            string newFileName = baseName + "." + extension;

            if (renameFile)
            {
                try
                {
                    File.Move(filename, newFileName);
                }
                catch (Exception ex)
                {
                    Logger.LogException(ex);
                    newFileName = filename;
                }
            }

            return newFileName;
        }

        /// <summary>
        /// Reads an INI-style level. Lines are trimmed and upper-cased, and lines of two characters
        /// or fewer, or starting with ;, are skipped. After a line containing [CONFIG], the first
        /// line containing FILELEVEL supplies the integer after its first =, e.g. FileLevel = 12 ;
        /// note gives 12. It returns -1 for an unreadable file, a missing section, another [ line
        /// first, or a non-integer value.
        /// </summary>
        private int getTextFileLevel(string fileName)
        {
            string[] text;
            try
            {
                text = File.ReadAllLines(fileName);
            }
            catch (Exception)
            {
                return -1;
            }

            bool thisIsTheRightSubsection = false;
            foreach (string Thisrow in text)
            {
                string row = Thisrow.Trim().ToUpper();
                if ((row.Length > 2) && (row.Substring(0, 1) != ";"))
                {
                    if (!thisIsTheRightSubsection)
                    {
                        if (row.Contains("[CONFIG]"))
                        {
                            thisIsTheRightSubsection = true;
                        }
                    }
                    else if (thisIsTheRightSubsection)
                    {
                        if (row.Contains("FILELEVEL"))
                        {
                            string[] sa = clsCheckForUpdates.Utility.StringUtil.splitOnFirstEqual(row);
                            int level;
                            if ((sa.Length != 2) ||
                                (!int.TryParse(sa[1], out level)))
                            {
                                break;
                            }
                            return level;
                        }
                        else if(row.Contains("["))
                        {
                            break;
                        }
                    }
                }
            }

            return -1;
        }

        /// <summary>
        /// Reads an XML level. With a root element PLC, it is the level attribute of its FileLevel
        /// child; otherwise it is the level attribute of a root Messages element, so a Messages
        /// root with level="5" gives 5. Load errors, missing nodes or non-integer values give -1.
        /// </summary>
        private int getXmlFileLevel(string fileName)
        {
            XmlDocument doc = new XmlDocument();
            try
            {
                doc.Load(fileName);

                XmlNode fileLevelNode = null;
                XmlNode plcNode = doc.SelectSingleNode("PLC");
                if(plcNode != null)
                {
                    fileLevelNode = plcNode.SelectSingleNode("FileLevel");
                }
                else
                {
                    fileLevelNode = doc.SelectSingleNode("Messages");
                }

                if (fileLevelNode != null)
                {
                    XmlAttribute fileLevelAttribute = fileLevelNode.Attributes["level"];
                    if(fileLevelAttribute != null)    // e' cos' nei file XML il livello di lingua e' un attributo
                    {
                        int fileLevel;
                        if (int.TryParse(fileLevelAttribute.Value, out fileLevel) == true)
                        {
                            return fileLevel;
                        }
                    }
                }
            }
            catch (Exception)
            {
            }

            return -1;
        }

        /// <summary>
        /// Starts ConnectAsync and spins on the calling thread until it ends, cancelling its token
        /// if the stop request appears. This happens before the first await, so the returned task
        /// is already finished when the caller reads Result. A faulted connect rethrows at the
        /// await and is logged. The client is returned whether or not it connected.
        /// </summary>
        private async Task<FtpClient> connect(string ftpHhost, string userName, string password)
        {
            FtpClient ftpClient = new FtpClient(ftpHhost);
            ftpClient.Credentials = new NetworkCredential(userName, password);

            using (CancellationTokenSource cts = new CancellationTokenSource())
            {
                try
                {
                    using (Task cancelTask = ftpClient.ConnectAsync(cts.Token))
                    {
                        while (true)
                        {
                            if (cancelTask.IsCompleted || cancelTask.IsCanceled)
                            {
                                break;
                            }
                            else
                            {
                                if (locUpdateThreadStopRequest)
                                {
                                    cts.Cancel();
                                }
                            }
                        }
                        if (!cancelTask.IsCanceled)
                        {
                            await cancelTask;
                        }
                    } // dispose the task
                }
                catch (Exception ex)
                {
                    Logger.LogException(ex);
                }
            }

            return ftpClient;
        }

        /// <summary>
        /// Returns the names in ftpFolder that end with any of fileExtensions, ignoring case, each
        /// name once; with .ini and .xml, CONFIG.INI and a.xml are kept. A null or disconnected
        /// client, a failed listing or a cancellation all give an empty list.
        /// </summary>
        private async Task<List<string>> getFilesList(FtpClient ftpClient, string ftpFolder, string[] fileExtensions)
        {
            List<string> files = new List<string>();
            if (ftpClient == null)
            {
                return files;
            }
            if (!ftpClient.IsConnected)
            {
                return files;
            }

            FtpListItem[] fileList = null;

            using (CancellationTokenSource cts = new CancellationTokenSource())
            {
                try
                {
                    using (Task<FtpListItem[]> cancelTask = ftpClient.GetListingAsync(ftpFolder, cts.Token))
                    {
                        while (true)
                        {
                            if (cancelTask.IsCompleted || cancelTask.IsCanceled)
                            {
                                break;
                            }
                            else
                            {
                                if (locUpdateThreadStopRequest)
                                {
                                    cts.Cancel();
                                }
                            }
                        }
                        if (!cancelTask.IsCanceled)
                        {
                            fileList = await cancelTask;
                        }
                    } // dispose the task
                }
                catch (Exception ex)
                {
                    Logger.LogException(ex);
                }
            }

            if (fileList != null)
            {
                foreach (FtpListItem item in fileList)
                {
                    foreach (string extension in fileExtensions)
                    {
                        if (item.Name.ToUpper().EndsWith(extension.ToUpper()))
                        {
                            files.Add(item.Name);
                            break;
                        }
                    }

                }
            }

            return files;
        }

        /// <summary>
        /// Downloads ftpFolder/filename from its start into a file of the same name in localFolder.
        /// The local file is created or truncated before the transfer and stays on disk when the
        /// transfer fails. It returns true only when DownloadAsync reports success and was not
        /// cancelled. The stream is closed before returning, so the caller can delete or move the
        /// file.
        /// </summary>
        private async Task<bool> getFile(FtpClient ftpClient, string ftpFolder, string filename, string localFolder)
        {
            bool completed = false;

            if (ftpClient == null)
            {
                return completed;
            }
            if (!ftpClient.IsConnected)
            {
                return completed;
            }

            string localFileName = Path.Combine(localFolder, filename);
            using (FileStream localFileStream = new FileStream(localFileName, FileMode.Create))
            {
                using (CancellationTokenSource cts = new CancellationTokenSource())
                {
                    try
                    {
                        // FTP paths use /, e.g. /updates and a.ini give /updates/a.ini.
                        string ftpFileName = ftpFolder + "/" + filename;
                        using (Task<bool> cancelTask = ftpClient.DownloadAsync(localFileStream, ftpFileName, 0, null, cts.Token))
                        {
                            while (true)
                            {
                                if (cancelTask.IsCompleted || cancelTask.IsCanceled)
                                {
                                    break;
                                } 
                                else 
                                {
                                    if (locUpdateThreadStopRequest)
                                    {
                                        cts.Cancel();
                                    }
                                 }
                            }
                            if (!cancelTask.IsCanceled)
                            {
                                completed = await cancelTask;
                            }
                        } // dispose the task
                    }
                    catch (Exception ex)
                    {
                        Logger.LogException(ex);
                    }
                }
            }

            return completed;
        }

        //-- Return true if this is an hidden text file
        private bool IsHiddenFile(string str_FileName)
        {
            bool bln_Result = false;

            string fileNameWithoutExtension = Path.GetFileNameWithoutExtension(str_FileName);

            int l = fileNameWithoutExtension.Length;

            // True when the name without its last extension is longer than two characters and ends
            // in _H in any case: cfg_h.ini is hidden, _H.ini is not.
            if (l > 2 && string.Compare(fileNameWithoutExtension.Substring(l - 2, 2).ToUpper(), "_H", true) == 0)
            {
                bln_Result = true;
            }

            return bln_Result;
        }

        //-- Remove the "hidden attribute name from this file name
        private string RemoveAttribName(string str_FileName)
        {
            string str_Result = string.Empty;

            try
            {
                str_Result = str_FileName;

                string fileNameWithoutExtension = Path.GetFileNameWithoutExtension(str_FileName);

                string extension = Path.GetExtension(str_FileName);

                int l = fileNameWithoutExtension.Length;

                if (l > 2 && string.Compare(fileNameWithoutExtension.Substring(l - 2, 2).ToUpper(), "_H", true) == 0)
                {
                    // Returns only the file name without _H, dropping any directory:
                    // C:\tmp\cfg_H.ini gives cfg.ini. Names without the suffix come back
                    // unchanged, directory included.
                    str_Result = fileNameWithoutExtension.Substring(0, l - 2) + extension;
                }
            }
            catch (Exception ex)
            {
                Logger.LogException(ex);
            }

            return str_Result;
        }
    }
}
