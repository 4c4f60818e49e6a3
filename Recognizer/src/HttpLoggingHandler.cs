/*
 * Wraps an inner HTTP handler and logs each exchange through ILoggingService. SendAsync tags a
 * request and its response with one fresh GUID. ExecuteRequest logs the request line, host and
 * content, then times the inner call, and LogResponse logs the status and content. Content headers
 * are always logged, but bodies are read as strings only for StringContent or text-like
 * Content-Type values.
 */
#region Using Directives

using System;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Threading;
using System.Threading.Tasks;
using Recognizer.Services.Interfaces;
using Splat;

#endregion


namespace Recognizer
{
    public class HttpLoggingHandler : DelegatingHandler
    {
        private readonly ILoggingService _logService;
        /// <summary>
        /// These are matched as substrings of the lowercased Content-Type. For example,
        /// "application/json; charset=utf-8" contains "json" and its body is logged, while
        /// "image/png" matches none.
        /// </summary>
        private readonly string[] _types = new[] {"html", "text", "xml", "json", "txt", "x-www-form-urlencoded"};

        /// <summary>
        /// With no arguments, a new HttpClientHandler becomes the inner handler and the logger is
        /// taken from the Splat locator.
        /// </summary>
        public HttpLoggingHandler(HttpMessageHandler innerHandler = null, ILoggingService logService = null) : base(
            innerHandler ?? new HttpClientHandler())
        {
            _logService = (logService ?? Locator.Current.GetService<ILoggingService>()).Bind(this);

            _logService.Information($"Created");
        }

        protected override async Task<HttpResponseMessage> SendAsync(HttpRequestMessage request,
            CancellationToken cancellationToken)
        {
            // The same id appears in both the Request and Response tags, so interleaved concurrent
            // exchanges can still be paired in the log.
            var id = Guid.NewGuid().ToString(); //For Ordering
            var response = await ExecuteRequest(request, id, cancellationToken); //Execution

            await LogResponse(response, id); //Response Log

            return response;
        }

        private async Task<HttpResponseMessage> ExecuteRequest(HttpRequestMessage request, string id,
            CancellationToken cancellationToken)
        {
            var tag = $"[{id} - Request]";

            await LogRequest(request, tag); 

            // Measures wall-clock time around the inner call only, so the request logging above is
            // not counted in the duration.
            var start = DateTime.Now;
            var response = await base.SendAsync(request, cancellationToken)
                .ConfigureAwait(false); //Request/Response Execution
            var end = DateTime.Now;

            _logService.Information("{tag} Duration: {duration}", tag, end - start);

            return response;
        }

        private async Task LogRequest(HttpRequestMessage request, string tag)
        {
            var uri = request.RequestUri;
            var scheme = uri.Scheme;

            // The output reads like an HTTP request line, e.g. GET /v1/items?page=2 https/1.1.
            _logService.Information("{tag} {method} {pathAndQuery} {scheme}/{version}", tag, request.Method, uri.PathAndQuery, scheme, request.Version);
            _logService.Information("{tag} Host: {scheme}://{host}", tag, scheme, uri.Host);

            var content = request.Content;
            if(content != null)
            {
                await LogContent(request.Headers, tag, content);
            }
        }

        private async Task LogResponse(HttpResponseMessage response, string id)
        {
            var tag = $"[{id} - Response]";
            // The cast to int logs the numeric code beside the phrase, e.g. 404 Not Found.
            _logService.Information("{tag} Status: {statusCode} {reasonPhrase}", tag, (int) response.StatusCode, response.ReasonPhrase);

            var content = response.Content;
            if (content != null)
            {
                await LogContent(response.Headers, tag, content);
            }
        }

        private async Task LogContent(HttpHeaders headers, string tag, HttpContent content)
        {
            // Only content headers are logged here. The request or response headers passed in
            // serve only the Content-Type check below.
            LogHeaders(tag, content.Headers);

            if (content is StringContent || IsTextBasedContentType(headers) || IsTextBasedContentType(content.Headers))
            {
                var result = await content.ReadAsStringAsync()
                    .ConfigureAwait(false);

                _logService.Information("{tag} Content: {result}", tag, result);
            }
        }

        private void LogHeaders(string tag, HttpHeaders headers)
        {
            foreach(var header in headers)
            {
                // A header with several values is logged on one line, e.g. two Accept values
                // become "a, b".
                var value = string.Join(", ", header.Value);

                _logService.Information("{tag} {headerKey}: {value}", tag, header.Key, value);
            }
        }

        private bool IsTextBasedContentType(HttpHeaders headers)
        {
            if (!headers.TryGetValues("Content-Type", out var values))
                return false;

            var header = string.Join(" ", values).ToLowerInvariant();

            return _types.Any(header.Contains);
        }
    }
}
