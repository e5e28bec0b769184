/*
 * Contract for posting a monthly usage report and fetching the bearer token it needs.
 */
using SendDatatoServer.DataClass;

namespace SendDatatoServer
{
    public interface ISendDatatoServerServices
    {
        PanelData sendData(string version, bool isReadOnly, string ExpiryDate);
        string getToken(string apiUrl, string key);

    }
}
