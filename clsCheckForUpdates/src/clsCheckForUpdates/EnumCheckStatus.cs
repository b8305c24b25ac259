/*
 * Outcome codes raised through onCheckingFile: not_completed while a file downloads, 1 and 2 for
 * success, 11 to 14 for failures.
 */
namespace clsCheckForUpdates
{
    public enum EnumCheckStatus
    {
        not_completed = 0,
        completed_OK_already_updated = 1,
        completed_OK_some_updated = 2,
        error_ftp_connection = 11,
        error_no_files = 12,
        error_catched = 13,
        error_access_denied = 14,
        generic_error = 98,
        undefined = 99,
    }
}
