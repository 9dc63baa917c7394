namespace IXRIREN.Common
{
    /// <summary>
    /// Migration states as the service stores them. The wizard reopens only in Wizard, companies
    /// are editable in Pending, Uploading and later resume the transfer, and a crash overwrites
    /// states up to Check with ErrorEnConsola.
    /// </summary>
    public enum MigrationState
    {
        Wizard = 0,
        Pending = 1,
        Uploading = 2,
        Check = 3,
        Completed = 4,
        Stopped = 5,
        Paused = 6,
        ErrorEnConsola = 7
    }

    public enum CompanyState
    {
        Pending = 1,
        Importing = 2,
        Imported = 3
    }

    public enum PayrollState
    {
        Pending = 1,
        Restored = 2,
        Exporting = 3,
        ExportedXml = 4,
        PdfGenerated = 5,
        Exported = 6
    }

    public enum FiscalYearState
    {
        Pending = 1,
        Restored = 2,
        Exporting = 3,
        Checked = 4,
        Exported = 5
    }

    /// <summary>
    /// Upload, RestoreCDA and RestoreDB share their numbers with STEPS.
    /// </summary>
    public enum DatabaseState
    {
        PendingBackup = 1,
        Uploading = (int)STEPS.Upload,
        RestoreCDA = (int)STEPS.RestoreCDA,
        RestoreDB = (int)STEPS.RestoreDB
    }

    public enum ImageState
    {
        Pending = 1,
        Uploading = (int)STEPS.Upload,
        RestoreCDA = (int)STEPS.RestoreCDA
    }

    /// <summary>
    /// Progress steps, used as keys into the per-state counts of databases and images.
    /// </summary>
    public enum STEPS
    {
        Upload = 2,
        RestoreCDA = 3,
        RestoreDB = 4
    }

    public enum FileType
    {
        Database,
        Image
    }

    /// <summary>
    /// A queue message: the row of TableName with that ID takes State. Failed and Blocked are the
    /// log types posted with a log entry.
    /// </summary>
    public class MessageState
    {
        public const int Failed = 1;
        public const int Blocked = 2;

        public string TableName { get; set; }
        public System.Guid ID { get; set; }
        public int State { get; set; }
    }
}
