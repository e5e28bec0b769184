/*
 * Shared base for the mail services: builds per-service Inbox and Outbox folders under
 * StartupPath\EQComms plus a Qdocs image folder, stores the credentials a subclass builds, and
 * makes GetMails and SendMail throw until SetCredentials has run. Subclasses supply the transfer
 * through the abstract methods.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Net;
using System.Net.Security;
using System.Configuration;

namespace MailWebBM2;

/// <summary>
/// Member names become folder names through ToString, so renaming one moves its Inbox and Outbox
/// directories.
/// </summary>
internal enum ServiceType : int
{
    EVBERA = 0,
    SYNOTIA = 1,
}

abstract class LocalBase
{
    static string _basePath;
    /// <summary>
    /// Read once from appSettings; a missing or unparsable value leaves it false.
    /// </summary>
    static bool _skipDelete;

    ServiceType _type;
    string _inboxPath;
    string _outboxPath;
    string _imagePath;

    /// <summary>
    /// Holds whatever getCredentials returned; subclasses cast it back to their own type, and null
    /// means SetCredentials has not run.
    /// </summary>
    object _credn;

    static LocalBase()
    {
        // Failures are swallowed, leaving _basePath null; getTypedFolder rebuilds it on first use.
        try { _basePath = Path.Combine(Application.StartupPath, "EQComms"); }
        catch { }

        bool.TryParse(ConfigurationManager.AppSettings["skipDelete"], out _skipDelete);
    }

    protected internal LocalBase(ServiceType type, RemoteCertificateValidationCallback callBack)
    {
        _type = type;
        // Folder setup errors are ignored, so a path property can stay null if a directory could
        // not be created.
        try
        {
            _inboxPath = getTypedFolder("Inbox");
            _outboxPath = getTypedFolder("Outbox");
            _imagePath = Path.Combine(Application.StartupPath, "Qdocs");
        }
        catch { }

        // This is a process-wide static, so each new instance replaces the callback set by any
        // earlier one.
        ServicePointManager.ServerCertificateValidationCallback = callBack;
    }

    protected object credentials
    {
        get
        {
            return _credn;
        }
    }

    protected string inboxPath
    {
        get
        {
            return _inboxPath;
        }
    }

    protected string imagePath
    {
        get
        {
            return _imagePath;
        }
    }

    protected string outboxPath
    {
        get
        {
            return _outboxPath;
        }
    }

    protected bool skipDelete
    {
        get
        {
            return _skipDelete;
        }
    }

    private string getTypedFolder(string name)
    {
        if (string.IsNullOrEmpty(_basePath))
            _basePath = Path.Combine(Application.StartupPath, "EQComms");

        // For example, StartupPath\EQComms\SYNOTIA\Inbox, created if it does not exist.
        var path = Path.Combine(Path.Combine(_basePath, _type.ToString()), name);
        checkDirectory(path);

        return path;
    }

    protected void checkCredentials()
    {
        if (_credn == null)
            throw new Exception("Credentials must be set prior to calling this method.");
    }

    protected string getLocalFolder(string name)
    {
        return getTypedFolder(name);
    }

    protected static void checkDirectory(string inPath)
    {
        if (!Directory.Exists(inPath))
            Directory.CreateDirectory(inPath);
    }

    protected abstract int customGetMails();
    protected abstract void customSendMail();
    protected abstract string getConn(string userName, string password);
    protected abstract object getCredentials(string userName, string password);

    public int GetMails()
    {

        checkCredentials();
        return customGetMails();
    }

    public void SendMail()
    {
        checkCredentials();
        customSendMail();
    }

    public void SetCredentials(string userName, string password)
    {
        // Calling again replaces the earlier credentials for all later calls on this instance.
        _credn = getCredentials(userName, password);
    }

    public string GetConnection(string userName, string password)
    {
        return getConn(userName, password);
    }

    public string AppPath
    {
        get { return _basePath; }
    }
}
