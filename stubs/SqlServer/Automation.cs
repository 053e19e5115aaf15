// Stand-in for Microsoft SQL Server: its OLE Automation procedures (sp_OACreate, sp_OAMethod,
// sp_OAGetProperty, sp_OADestroy) for the one object that the database's procedures make with them,
// MSXML2.ServerXMLHTTP, which calls a web address (MINICARGA calls the top-up service so). Like SQL Server
// they return 0, or an HRESULT when the object can't be made or its call fails.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;

namespace SqlServer
{
    sealed class Automation
    {
        const int InvalidClass = unchecked((int)0x800401F3), UnknownName = unchecked((int)0x80020006), Failed = unchecked((int)0x80004005);

        sealed class Http { public string Method, Url, Text = ""; public int Status; public readonly WebHeaderCollection Headers = new WebHeaderCollection(); }
        readonly Dictionary<int, Http> objects = new Dictionary<int, Http>();
        int next = 16711422;

        // The procedure's arguments as given; outs takes the values of its OUTPUT arguments by position.
        public int Call(string name, List<(string name, ST type, object value)> args, object[] outs)
        {
            string Arg(int i) => i < args.Count ? (string)Conv.To(args[i].value, ST.Str) : null;
            if (name.Equals("sp_OACreate", StringComparison.OrdinalIgnoreCase))
            {
                if (!(Arg(0) ?? "").StartsWith("MSXML2.ServerXMLHTTP", StringComparison.OrdinalIgnoreCase)) return InvalidClass;
                objects[next] = new Http();
                outs[1] = (long)next++;
                return 0;
            }
            if (!objects.TryGetValue((int)(long)Conv.To(args[0].value, ST.Int), out var o)) return Failed;
            switch (name.ToLowerInvariant() + "." + (Arg(1) ?? "").ToLowerInvariant())
            {
                case "sp_oadestroy.": objects.Remove((int)(long)Conv.To(args[0].value, ST.Int)); return 0;
                case "sp_oamethod.open": o.Method = Arg(3); o.Url = Arg(4); return 0;
                case "sp_oamethod.setrequestheader": o.Headers[Arg(3)] = Arg(4); return 0;
                case "sp_oamethod.send":
                    try
                    {
                        var request = (HttpWebRequest)WebRequest.Create(o.Url);
                        request.Method = o.Method; request.Headers.Add(o.Headers); request.Timeout = 30000;
                        if (Arg(3) != null)
                        {
                            var body = Encoding.UTF8.GetBytes(Arg(3));
                            using (var s = request.GetRequestStream()) s.Write(body, 0, body.Length);
                        }
                        HttpWebResponse response;
                        try { response = (HttpWebResponse)request.GetResponse(); }
                        catch (WebException e) when (e.Response != null) { response = (HttpWebResponse)e.Response; }
                        using (response)
                        using (var reader = new StreamReader(response.GetResponseStream(), Encoding.UTF8))
                        { o.Status = (int)response.StatusCode; o.Text = reader.ReadToEnd(); }
                        return 0;
                    }
                    catch (Exception e) when (e is WebException || e is UriFormatException || e is NotSupportedException) { return Failed; }
                case "sp_oagetproperty.status": outs[2] = (long)o.Status; return 0;
                case "sp_oagetproperty.responsetext": outs[2] = o.Text; return 0;
                default: return UnknownName;
            }
        }
    }
}
