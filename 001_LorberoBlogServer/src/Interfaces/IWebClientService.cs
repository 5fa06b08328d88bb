/*
 * Contract for fetching the document at an address and returning its text.
 */
namespace Lorbero.BlogServer.Interfaces
{
    public interface IWebClientService
    {
        string DownloadDocument(string requestUri);
    }
}
