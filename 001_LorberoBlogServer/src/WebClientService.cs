/*
 * Downloads the text at an address through one WebClient, which each service instance creates once
 * and reuses for every call.
 */
using System;
using System.Net;
using Lorbero.BlogServer.Interfaces;

namespace Lorbero.BlogServer
{
    public class WebClientService : IWebClientService
    {
        private WebClient webClient;

        public WebClientService()
        {
            this.webClient = new WebClient();
        }

        public string DownloadDocument(string requestUri)
        {
            // A relative or malformed address throws UriFormatException here, before any request
            // is made.
            var uri = new Uri(requestUri);
            return webClient.DownloadString(uri);
        }
    }
}
