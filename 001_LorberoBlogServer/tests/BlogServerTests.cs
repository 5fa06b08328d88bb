/*
 * Tests check that ContentReader returns the text between a start and an end marker of its current
 * context, returns an empty string when the markers enclose nothing, and throws when it has no
 * context. They also check that WebClientService downloads a whole body from a local HttpListener
 * and throws UriFormatException for a relative address.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
using Lorbero.BlogServer;
using Xunit;

namespace Lorbero.BlogServer.Tests
{
    public class BlogServerTests
    {
        [Fact]
        public void ReadsTextBetweenMarkersOfTheGivenContext()
        {
            // The document given to the constructor becomes the context, so the "<b>" pair picks
            // "there" and skips the earlier paragraph.
            var reader = new ContentReader("<p>Hi</p><b>there</b>");
            Assert.Equal("there", reader.ReadContent("<b>", "</b>"));

            // SetContext replaces the document, so the next read searches only the new text.
            reader.SetContext("<a>Hello World!</a>");
            Assert.Equal("<a>Hello World!</a>", reader.GetContext());
            Assert.Equal("Hello World!", reader.ReadContent("<a>", "</a>"));
        }

        /// <summary>
        /// The rows cover an empty start marker, an end marker that is absent, an end marker placed
        /// before the start marker, and markers with nothing between them, and each must give an
        /// empty string rather than throw.
        /// </summary>
        [Theory]
        [InlineData("<a>x</a>", "", "</a>")]
        [InlineData("<a>x</a>", "<a>", "<x>")]
        [InlineData("</a><a>x", "<a>", "</a>")]
        [InlineData("<a></a>", "<a>", "</a>")]
        public void GivesEmptyTextWhenMarkersDoNotEncloseAnything(string document, string start, string end)
        {
            Assert.Equal(string.Empty, new ContentReader(document).ReadContent(start, end));
        }

        [Fact]
        public void ReadingWithoutContextThrows()
        {
            Assert.Throws<InvalidOperationException>(() => new ContentReader().ReadContent("<a>", "</a>"));
        }

        [Fact]
        public async Task DownloadsTheWholeDocumentFromAnAbsoluteAddress()
        {
            // Port 0 makes the OS pick a free port, and the probe is stopped so HttpListener can
            // bind that port through its prefix.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            var prefix = "http://127.0.0.1:" + ((IPEndPoint)probe.LocalEndpoint).Port + "/";
            probe.Stop();
            var listener = new HttpListener();
            listener.Prefixes.Add(prefix);
            listener.Start();
            try
            {
                // GetContext blocks until the request arrives, so the single request is served on
                // a pool thread while the test downloads.
                var serve = Task.Run(() =>
                {
                    var context = listener.GetContext();
                    var body = Encoding.UTF8.GetBytes("<h1>Served</h1>");
                    context.Response.OutputStream.Write(body, 0, body.Length);
                    // Closing the response ends the body, which lets the download return.
                    context.Response.Close();
                });
                Assert.Equal("<h1>Served</h1>", new WebClientService().DownloadDocument(prefix + "page"));
                // Awaiting rethrows any exception from the server task.
                await serve;
            }
            finally
            {
                // The listener is closed even when an assertion fails, which frees the port.
                listener.Close();
            }
        }

        [Fact]
        public void RelativeAddressThrowsBeforeAnyRequest()
        {
            Assert.Throws<UriFormatException>(() => new WebClientService().DownloadDocument("page.html"));
        }
    }
}
