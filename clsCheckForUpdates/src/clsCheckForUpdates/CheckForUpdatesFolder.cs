/*
 * Holds one folder mapping for an update pass: the FTP folder, the local subfolder, how its files
 * are judged, the name suffixes to list and whether only factory installations use it. Values are
 * fixed at construction. After close(), every getter logs an error and returns a fallback value
 * instead of the stored one.
 */
using MIVEVIA.Logger;

namespace clsCheckForUpdates
{
    public class CheckForUpdatesFolder
    {
        const string ERR_OBJECT_CLOSED = "'CheckForUpdatesFolder' object already closed";

        private bool locClosing;
        private string locRemoteFolder;
        private string locLocalFolder;
        private UpdateFileType locFileType;
        /// <summary>
        /// These are matched against remote names as case-insensitive suffixes, so .ini must
        /// include the dot.
        /// </summary>
        private string[] locFileExtensions;
        private bool locFactoryOnly;
        private EnumCheckStatus locCheckStatus = EnumCheckStatus.undefined;

        public CheckForUpdatesFolder(string remoteFolder, string localFolder, UpdateFileType fileType, string[] fileExtensions, bool factoryOnly)
        {
            locClosing = false;
            locRemoteFolder = remoteFolder;
            // Relative to the main local folder; an empty string or "." means the main folder
            // itself.
            locLocalFolder = localFolder;
            locFileType = fileType;
            locFileExtensions = fileExtensions;
            locFactoryOnly = factoryOnly;
        }

        /// <summary>
        /// Drops the stored strings and extensions. A second call only logs an error.
        /// </summary>
        public void close()
        {
            if (locClosing)
            {
                Logger.LogError(ERR_OBJECT_CLOSED);
                return;
            }
            locClosing = true;
            locRemoteFolder = null;
            locLocalFolder = null;
            locFileExtensions = null;
        }

        public string remoteFolder
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return "";
                }
                return locRemoteFolder;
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

        public UpdateFileType fileType 
        { 
            get 
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return UpdateFileType.filesWithoutVersion;
                }
                return locFileType;
            } 
        }

        public EnumCheckStatus En_CheckStatus
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return EnumCheckStatus.undefined;
                }
                return locCheckStatus;
            }
        }

        public string[] fileExtensions 
        { 
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    return null;
                }
                return locFileExtensions;
            } 
        }
        
        public bool factoryOnly
        {
            get
            {
                if (locClosing)
                {
                    Logger.LogError(ERR_OBJECT_CLOSED);
                    // A closed folder reports factoryOnly, so non-factory installations skip it.
                    return true;
                }
                return locFactoryOnly;
            }
        }
    }
}
