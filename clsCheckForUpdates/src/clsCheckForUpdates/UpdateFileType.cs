using System.Linq;

namespace clsCheckForUpdates
{
    /// <summary>
    /// Enumerates type of files to update
    /// </summary>
    public enum UpdateFileType
    {
        /// <summary>
        /// Setup files, to be executed at the end of the update
        /// - Silent setup
        /// - update only if the setup version is greater than the current program mersion
        /// - setup files will be deleted after the execution
        /// </summary>
        setupFiles,
        /// <summary>
        /// Files with versione information inside
        /// - files tupically written in ini and xml files formats
        /// - Configuration files
        /// - Files with the "_H" attribute in the name. Will be copied in the cirrent folder as hidden file and the "_H" attribute will be removed from the name. 
        /// - update only if the version in the file will be creater than the file already in use
        /// - will be copied in the current folder
        /// - will overwrite old exsiting versions
        /// </summary>
        filesWithVersionInside,
        /// <summary>
        /// Files without version information
        /// - files tupically written without versions infomations
        /// - will be copied in the current folder
        /// - if a file already exist it will be not be overwritten to back up custom personalization and/or custom calibration data
        /// </summary>
        filesWithoutVersion,
        /// <summary>
        /// Files with a version in the name
        /// - Files with the same name will be over with a newly downoaded file with the same version. 
        /// - Therefore this mode is usefull also for full update procesures where the user programm and data are spreaded in different files and folders.     
        /// - Files with the same name will be over with a newly downoaded file with the same version 
        /// - no version will be added to the name in the current folder  
        /// </summary>
        filesWithCurrentVersionInTheName
    }
}
