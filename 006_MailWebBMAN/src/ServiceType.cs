/*
 * Each member's name becomes the connector's EQComms subfolder holding its Inbox and Outbox.
 */
namespace MailWebBMAN
{
    internal enum ServiceType
    {
        EVBERA,
        SYNOTIA
    }
}
