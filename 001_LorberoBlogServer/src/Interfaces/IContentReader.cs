/*
 * Contract for holding a document string and reading the text between two tags.
 */
namespace Lorbero.BlogServer.Interfaces
{
    public interface IContentReader
    {
        string GetContext();
        void SetContext(string context);
        string ReadContent(string startingTag, string endTag);
    }
}
