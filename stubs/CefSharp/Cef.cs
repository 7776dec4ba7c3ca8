// Stands in for the CefSharp browser library (namespace CefSharp): the settings, scheme
// registration and handler interfaces the kiosk uses, written from its callers. No renderer.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace CefSharp
{
    public delegate void OnRequestCompletedHandler();

    public interface IRequest
    {
        string Url { get; }
    }

    public interface ISchemeHandlerResponse
    {
        Stream ResponseStream { get; set; }
        string MimeType { get; set; }
    }

    public interface ISchemeHandler
    {
        bool ProcessRequestAsync(IRequest request, ISchemeHandlerResponse response, OnRequestCompletedHandler callback);
    }

    public interface ISchemeHandlerFactory
    {
        ISchemeHandler Create();
    }

    public interface IWebBrowser
    {
    }

    public interface IContextMenuParams
    {
    }

    public interface IMenuHandler
    {
        bool OnBeforeContextMenu(IWebBrowser browser, IContextMenuParams parameters);
    }

    public class DownloadItem
    {
        public string SuggestedFileName { get; set; }
    }

    public interface IDownloadHandler
    {
        bool OnBeforeDownload(DownloadItem downloadItem, ref string downloadPath, ref bool showDialog);
        bool OnDownloadUpdated(DownloadItem downloadItem);
    }

    public class IsBrowserInitializedChangedEventArgs : EventArgs
    {
        public IsBrowserInitializedChangedEventArgs(bool isBrowserInitialized)
        {
            IsBrowserInitialized = isBrowserInitialized;
        }

        public bool IsBrowserInitialized { get; private set; }
    }

    public class CefCustomScheme
    {
        public string SchemeName { get; set; }
        public ISchemeHandlerFactory SchemeHandlerFactory { get; set; }
    }

    public class CefSettings
    {
        internal readonly List<CefCustomScheme> Schemes = new List<CefCustomScheme>();

        public void RegisterScheme(CefCustomScheme scheme)
        {
            Schemes.Add(scheme);
        }
    }

    public static class Cef
    {
        private static readonly Dictionary<string, ISchemeHandlerFactory> schemes =
            new Dictionary<string, ISchemeHandlerFactory>(StringComparer.OrdinalIgnoreCase);

        public static bool IsInitialized { get; private set; }

        /// <summary>Keeps the custom schemes; a second call keeps the first settings, as the real library does.</summary>
        public static bool Initialize(CefSettings settings)
        {
            if (IsInitialized)
                return false;
            foreach (CefCustomScheme scheme in settings.Schemes)
                schemes[scheme.SchemeName] = scheme.SchemeHandlerFactory;
            IsInitialized = true;
            return true;
        }

        internal static ISchemeHandlerFactory FindScheme(string scheme)
        {
            ISchemeHandlerFactory factory;
            return schemes.TryGetValue(scheme, out factory) ? factory : null;
        }
    }

    /// <summary>A response body held in memory.</summary>
    public class ResourceHandler
    {
        /// <summary>
        /// This table is much shorter than CefSharp's own MIME mapping, so an extension missing
        /// from it, such as .mp4 or .pdf, gets application/octet-stream here.
        /// </summary>
        private static readonly Dictionary<string, string> mimeTypes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { ".html", "text/html" }, { ".htm", "text/html" }, { ".css", "text/css" },
            { ".js", "application/javascript" }, { ".json", "application/json" },
            { ".png", "image/png" }, { ".jpg", "image/jpeg" }, { ".jpeg", "image/jpeg" },
            { ".gif", "image/gif" }, { ".svg", "image/svg+xml" }, { ".ico", "image/x-icon" },
            { ".woff", "font/woff" }, { ".woff2", "font/woff2" }, { ".ttf", "font/ttf" },
            { ".txt", "text/plain" }, { ".xml", "text/xml" }
        };

        public string MimeType { get; private set; }
        public Stream Stream { get; private set; }

        public static ResourceHandler FromString(string text)
        {
            return new ResourceHandler
            {
                MimeType = "text/html",
                Stream = new MemoryStream(Encoding.UTF8.GetBytes(text ?? string.Empty))
            };
        }

        public static string GetMimeType(string extension)
        {
            string ext = Path.GetExtension(extension ?? string.Empty);
            string mime;
            return mimeTypes.TryGetValue(ext, out mime) ? mime : "application/octet-stream";
        }
    }

    /// <summary>Handlers registered by address; the browser asks here before the custom schemes.</summary>
    public class DefaultResourceHandlerFactory
    {
        private readonly Dictionary<string, ResourceHandler> handlers =
            new Dictionary<string, ResourceHandler>(StringComparer.OrdinalIgnoreCase);

        public bool RegisterHandler(string url, ResourceHandler handler)
        {
            handlers[url] = handler;
            return true;
        }

        public bool UnregisterHandler(string url)
        {
            return handlers.Remove(url);
        }

        internal ResourceHandler Find(string url)
        {
            ResourceHandler handler;
            return handlers.TryGetValue(url, out handler) ? handler : null;
        }
    }
}
