// Stand-in for the xsp4 web server, whose Debian build (mono-xsp4 4.2) no longer starts on
// Mono 6.8 (its Mono.Security TLS types were removed). A minimal host: an HttpListener that
// hands every request to ASP.NET (System.Web.Hosting) in the folder given, so that
// WebService.asmx runs as xsp4 would run it. Plain HTTP only. Built and started by start.sh.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Threading;
using System.Web;
using System.Web.Hosting;

public class Host : MarshalByRefObject
{
    public override object InitializeLifetimeService() { return null; }

    /// <summary>Runs one request in the ASP.NET application; returns the status, headers and body.</summary>
    public byte[] Process(string verb, string path, string query, string[] headers, byte[] body, out int status, out string[] responseHeaders)
    {
        var request = new Request(path.TrimStart('/'), query, verb, headers, body);
        HttpRuntime.ProcessRequest(request);
        request.Done.WaitOne();
        status = request.Status;
        responseHeaders = request.ResponseHeaders.ToArray();
        return request.Output.ToArray();
    }

    public static void Main(string[] args)
    {
        string root = Path.GetFullPath(args.Length > 0 ? args[0] : ".");
        string prefix = args.Length > 1 ? args[1] : "http://127.0.0.1:18081/";
        var host = (Host)ApplicationHost.CreateApplicationHost(typeof(Host), "/", root);
        var listener = new HttpListener();
        listener.Prefixes.Add(prefix);
        listener.Start();
        Console.WriteLine("Serving " + root + " on " + prefix);
        while (true)
        {
            HttpListenerContext ctx = listener.GetContext();
            ThreadPool.QueueUserWorkItem(_ => Serve(host, ctx));
        }
    }

    private static void Serve(Host host, HttpListenerContext ctx)
    {
        try
        {
            var headers = new List<string>();
            foreach (string name in ctx.Request.Headers) { headers.Add(name); headers.Add(ctx.Request.Headers[name]); }
            var body = new MemoryStream();
            ctx.Request.InputStream.CopyTo(body);
            int status;
            string[] responseHeaders;
            string query = ctx.Request.Url.Query.TrimStart('?');
            byte[] output = host.Process(ctx.Request.HttpMethod, ctx.Request.Url.AbsolutePath, query, headers.ToArray(), body.ToArray(), out status, out responseHeaders);
            ctx.Response.StatusCode = status;
            for (int i = 0; i < responseHeaders.Length; i += 2)
            {
                string name = responseHeaders[i];
                if (name.Equals("Content-Type", StringComparison.OrdinalIgnoreCase)) ctx.Response.ContentType = responseHeaders[i + 1];
                else if (!name.Equals("Content-Length", StringComparison.OrdinalIgnoreCase) && !name.Equals("Transfer-Encoding", StringComparison.OrdinalIgnoreCase) && !name.Equals("Connection", StringComparison.OrdinalIgnoreCase)) ctx.Response.AddHeader(name, responseHeaders[i + 1]);
            }
            ctx.Response.ContentLength64 = output.Length;
            ctx.Response.OutputStream.Write(output, 0, output.Length);
        }
        catch (Exception ex)
        {
            Console.Error.WriteLine(ex);
            ctx.Response.StatusCode = 500;
        }
        ctx.Response.Close();
    }

    private sealed class Request : SimpleWorkerRequest
    {
        private readonly string verb;
        private readonly string[] headers;
        private readonly byte[] body;
        public readonly ManualResetEvent Done = new ManualResetEvent(false);
        public readonly MemoryStream Output = new MemoryStream();
        public readonly List<string> ResponseHeaders = new List<string>();
        public int Status = 200;

        public Request(string page, string query, string verb, string[] headers, byte[] body) : base(page, query, TextWriter.Null)
        {
            this.verb = verb;
            this.headers = headers;
            this.body = body;
        }

        public override string GetHttpVerbName() { return verb; }

        public override string GetKnownRequestHeader(int index) { return GetUnknownRequestHeader(GetKnownRequestHeaderName(index)); }

        public override string GetUnknownRequestHeader(string name)
        {
            for (int i = 0; i < headers.Length; i += 2)
                if (string.Equals(headers[i], name, StringComparison.OrdinalIgnoreCase)) return headers[i + 1];
            return null;
        }

        public override string[][] GetUnknownRequestHeaders()
        {
            var list = new List<string[]>();
            for (int i = 0; i < headers.Length; i += 2)
                if (GetKnownRequestHeaderIndex(headers[i]) < 0) list.Add(new[] { headers[i], headers[i + 1] });
            return list.ToArray();
        }

        public override byte[] GetPreloadedEntityBody() { return body; }
        public override int GetPreloadedEntityBodyLength() { return body.Length; }
        public override bool IsEntireEntityBodyIsPreloaded() { return true; }
        public override int ReadEntityBody(byte[] buffer, int size) { return 0; }
        public override int GetTotalEntityBodyLength() { return body.Length; }
        public override string GetServerName() { return "127.0.0.1"; }
        public override int GetLocalPort() { return 18081; }

        public override void SendStatus(int statusCode, string statusDescription) { Status = statusCode; }
        public override void SendKnownResponseHeader(int index, string value) { SendUnknownResponseHeader(GetKnownResponseHeaderName(index), value); }
        public override void SendUnknownResponseHeader(string name, string value) { ResponseHeaders.Add(name); ResponseHeaders.Add(value); }
        public override void SendResponseFromMemory(byte[] data, int length) { Output.Write(data, 0, length); }
        public override void EndOfRequest() { Done.Set(); }
    }
}
