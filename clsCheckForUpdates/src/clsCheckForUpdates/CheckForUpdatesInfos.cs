/*
 * Bundles the settings of one update pass: FTP address and credentials, the temporary download
 * folder, the main local folder, the factory flag and the folder mappings. Values are fixed at
 * construction. CheckForUpdates reads them on its worker thread and again in its own close(), so
 * this object should stay open until that close() returns. After close(), getters log an error and
 * return an empty string, false or null.
 */
using MIVEVIA.Logger;

namespace clsCheckForUpdates
{
    public class CheckForUpdatesInfos
    {
        const string ERR_OBJECT_CLOSED = "'CheckForUpdatesInfos' object already closed";

        private bool locClosing;
        private string locFtpUrl = "";
        private string locFtpUserName = "";
        private string locFtpPassword = "";
        /// <summary>
        /// Downloads land here first. Old installers in it are deleted at the start of each pass,
        /// and CheckForUpdates.close() removes the folder when it is empty.
        /// </summary>
        private string locTemporaryFolder = "";
        private string locLocalFolder = "";
        /// <summary>
        /// When false, folders flagged factoryOnly are skipped.
        /// </summary>
        private bool locIsFactory;

        private CheckForUpdatesFolder[] locSubFolders;

        public CheckForUpdatesInfos(string ftpUrl, string ftpUserName, string ftpPassword, 
            string temporaryFolder, string localFolder, bool isFactory,
            CheckForUpdatesFolder[] subFolders)
        {
            locFtpUrl = ftpUrl;
            locFtpUserName = ftpUserName;
            locFtpPassword = ftpPassword;
            locTemporaryFolder = temporaryFolder;
            locLocalFolder = localFolder;
            locIsFactory = isFactory;
            locSubFolders = subFolders;
        }

        /// <summary>
        /// Clears the FTP settings, the temporary folder and the folder list; localFolder and
        /// isFactory keep their values. A second call only logs an error.
        /// </summary>
        public void close()
        {
            if (locClosing)
            {
                Logger.LogError(ERR_OBJECT_CLOSED);
                return;
            }
            locClosing = true;
            locFtpUrl = null;
            locFtpUserName = null;
            locFtpPassword = null;
            locTemporaryFolder = null;
            locSubFolders = null;
        }

        /// <summary>
        /// Passed unchanged to the FtpClient constructor as the host.
        /// </summary>
        public string ftpUrl
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return "";
                }
                return locFtpUrl;
            }
        }
        public string ftpUserName
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return "";
                }
                return locFtpUserName;
            }
        }
        public string ftpPassword
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return "";
                }
                return locFtpPassword;
            }
        }
        public string temporaryFolder
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return "";
                }
                return locTemporaryFolder;
            }
        }
        public string localFolder
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return "";
                }
                return locLocalFolder;
            }
        }
        public bool isFactory
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return false;
                }
                return locIsFactory;
            }
        }

        public CheckForUpdatesFolder[] subFolders
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return null;
                }
                return locSubFolders;
            }
        }
    }
}
