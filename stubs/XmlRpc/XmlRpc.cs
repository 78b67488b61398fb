// Stands in for the XML-RPC.NET library (namespace CookComputing.XmlRpc), which NuGet does not serve:
// just what the suite's server proxies use (XmlRpcClientProtocol with Url, Timeout and Invoke,
// XmlRpcMethodAttribute, XmlRpcFaultException) and XmlRpcService, on which the stand-in servers of
// stubs/servers answer. Real XML-RPC over HTTP POST: int, double, string, boolean, array (and struct).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Reflection;
using System.Text;
using System.Xml;

namespace CookComputing.XmlRpc
{
    // Names the remote method a proxy or service method stands for.
    [AttributeUsage(AttributeTargets.Method)]
    public class XmlRpcMethodAttribute : Attribute
    {
        public XmlRpcMethodAttribute() { }
        public XmlRpcMethodAttribute(string method) { Method = method; }
        public string Method { get; set; }
    }

    // The server answered with an XML-RPC fault.
    public class XmlRpcFaultException : ApplicationException
    {
        public XmlRpcFaultException(int faultCode, string faultString) : base("Server returned a fault exception: [" + faultCode + "] " + faultString)
        {
            FaultCode = faultCode;
            FaultString = faultString;
        }
        public int FaultCode { get; private set; }
        public string FaultString { get; private set; }
    }

    // Base of a client proxy: Invoke sends the call to Url and returns the server's value
    // (int, double, string, bool, object[] for an array, Hashtable for a struct).
    // An unreachable server or a timeout raises WebException; a fault raises XmlRpcFaultException.
    public class XmlRpcClientProtocol
    {
        public XmlRpcClientProtocol()
        {
            Timeout = 100000;
        }

        public string Url { get; set; }

        // Milliseconds.
        public int Timeout { get; set; }

        // MethodName is the proxy's .NET method; its XmlRpcMethod attribute gives the remote name.
        public object Invoke(string MethodName, params object[] Parameters)
        {
            string remote = MethodName;
            MethodInfo mi = GetType().GetMethod(MethodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.IgnoreCase);
            if (mi != null)
            {
                var attr = (XmlRpcMethodAttribute)Attribute.GetCustomAttribute(mi, typeof(XmlRpcMethodAttribute));
                if (attr != null && !string.IsNullOrEmpty(attr.Method)) remote = attr.Method;
            }
            byte[] body = XmlRpcSerializer.Request(remote, Parameters ?? new object[0]);

            var req = (HttpWebRequest)WebRequest.Create(Url);
            req.Method = "POST";
            req.ContentType = "text/xml";
            req.Timeout = Timeout;
            req.ReadWriteTimeout = Timeout;
            req.KeepAlive = false;
            req.ContentLength = body.Length;
            using (Stream s = req.GetRequestStream()) s.Write(body, 0, body.Length);
            using (var resp = (HttpWebResponse)req.GetResponse())
            using (Stream s = resp.GetResponseStream())
            {
                // No conversion to the proxy method's declared return type happens here, unlike
                // the library, whose Invoke deserializes the response into that type (an int[]
                // rather than an object[], for example).
                return XmlRpcSerializer.Response(s);
            }
        }
    }

    // Base of a server: each public method marked XmlRpcMethod answers the call of that name.
    public class XmlRpcService
    {
        // Answers calls POSTed to url (e.g. http://localhost:8100) until the process ends;
        // throws when the port is already taken.
        public void Serve(string url)
        {
            var uri = new Uri(url);
            var listener = new HttpListener();
            listener.Prefixes.Add(uri.Scheme + "://" + uri.Host + ":" + uri.Port + "/");
            if (uri.IsLoopback && uri.Host != "127.0.0.1") listener.Prefixes.Add(uri.Scheme + "://127.0.0.1:" + uri.Port + "/");
            listener.Start();
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                System.Threading.ThreadPool.QueueUserWorkItem(c => ProcessRequest((HttpListenerContext)c), context);
            }
        }

        // Answers one HTTP POST holding an XML-RPC call.
        public void ProcessRequest(HttpListenerContext context)
        {
            byte[] answer;
            try
            {
                string name;
                object[] args = XmlRpcSerializer.ParseRequest(context.Request.InputStream, out name);
                answer = XmlRpcSerializer.Answer(Dispatch(name, args));
            }
            catch (XmlRpcFaultException f)
            {
                answer = XmlRpcSerializer.Fault(f.FaultCode, f.FaultString);
            }
            catch (Exception e)
            {
                if (e is TargetInvocationException && e.InnerException != null) e = e.InnerException;
                var f = e as XmlRpcFaultException;
                answer = f != null ? XmlRpcSerializer.Fault(f.FaultCode, f.FaultString) : XmlRpcSerializer.Fault(1, e.Message);
            }
            try
            {
                context.Response.ContentType = "text/xml";
                context.Response.ContentLength64 = answer.Length;
                context.Response.OutputStream.Write(answer, 0, answer.Length);
                context.Response.OutputStream.Close();
            }
            catch (Exception)
            {
                // The caller has gone (e.g. after its timeout).
            }
        }

        private object Dispatch(string name, object[] args)
        {
            foreach (MethodInfo mi in GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance))
            {
                var attr = (XmlRpcMethodAttribute)Attribute.GetCustomAttribute(mi, typeof(XmlRpcMethodAttribute));
                if (attr == null || (attr.Method ?? mi.Name) != name) continue;
                ParameterInfo[] ps = mi.GetParameters();
                if (ps.Length != args.Length) throw new XmlRpcFaultException(2, "wrong number of parameters for " + name);
                var call = new object[ps.Length];
                for (int i = 0; i < ps.Length; i++)
                    call[i] = ps[i].ParameterType == typeof(object) ? args[i] : Convert.ChangeType(args[i], ps[i].ParameterType, CultureInfo.InvariantCulture);
                return mi.Invoke(this, call);
            }
            throw new XmlRpcFaultException(3, "unknown method " + name);
        }
    }

    static class XmlRpcSerializer
    {
        static readonly Encoding Utf8 = new UTF8Encoding(false);

        public static byte[] Request(string method, object[] args)
        {
            var sb = new StringBuilder("<?xml version=\"1.0\"?>\n<methodCall><methodName>");
            sb.Append(Escape(method)).Append("</methodName><params>");
            foreach (object a in args) { sb.Append("<param>"); Value(sb, a); sb.Append("</param>"); }
            sb.Append("</params></methodCall>");
            return Utf8.GetBytes(sb.ToString());
        }

        public static byte[] Answer(object result)
        {
            var sb = new StringBuilder("<?xml version=\"1.0\"?>\n<methodResponse><params><param>");
            Value(sb, result);
            sb.Append("</param></params></methodResponse>");
            return Utf8.GetBytes(sb.ToString());
        }

        public static byte[] Fault(int code, string text)
        {
            var sb = new StringBuilder("<?xml version=\"1.0\"?>\n<methodResponse><fault>");
            var st = new Hashtable();
            st["faultCode"] = code;
            st["faultString"] = text ?? "";
            Value(sb, st);
            sb.Append("</fault></methodResponse>");
            return Utf8.GetBytes(sb.ToString());
        }

        public static object Response(Stream s)
        {
            XmlElement root = Load(s);
            XmlElement fault = Child(root, "fault");
            if (fault != null)
            {
                var st = Parse(Child(fault, "value")) as Hashtable;
                int code = st != null && st["faultCode"] is int ? (int)st["faultCode"] : 0;
                string text = st != null ? Convert.ToString(st["faultString"], CultureInfo.InvariantCulture) : "";
                throw new XmlRpcFaultException(code, text);
            }
            XmlElement param = Child(Child(root, "params"), "param");
            if (param == null) throw new XmlRpcFaultException(0, "response holds no value");
            return Parse(Child(param, "value"));
        }

        public static object[] ParseRequest(Stream s, out string method)
        {
            XmlElement root = Load(s);
            XmlElement name = Child(root, "methodName");
            method = name == null ? "" : name.InnerText.Trim();
            var args = new List<object>();
            XmlElement ps = Child(root, "params");
            if (ps != null)
                foreach (XmlNode n in ps.ChildNodes)
                    if (n is XmlElement && n.Name == "param") args.Add(Parse(Child((XmlElement)n, "value")));
            return args.ToArray();
        }

        static XmlElement Load(Stream s)
        {
            var doc = new XmlDocument();
            doc.Load(s);
            return doc.DocumentElement;
        }

        static XmlElement Child(XmlElement e, string name)
        {
            if (e == null) return null;
            foreach (XmlNode n in e.ChildNodes)
                if (n is XmlElement && n.Name == name) return (XmlElement)n;
            return null;
        }

        static void Value(StringBuilder sb, object v)
        {
            sb.Append("<value>");
            if (v == null) sb.Append("<string></string>");
            else if (v is string) sb.Append("<string>").Append(Escape((string)v)).Append("</string>");
            else if (v is bool) sb.Append("<boolean>").Append((bool)v ? "1" : "0").Append("</boolean>");
            else if (v is int || v is short || v is byte || v is long || v is uint || v is ushort || v is sbyte)
                sb.Append("<i4>").Append(Convert.ToInt32(v, CultureInfo.InvariantCulture)).Append("</i4>");
            else if (v is double || v is float || v is decimal)
                sb.Append("<double>").Append(Convert.ToDouble(v, CultureInfo.InvariantCulture).ToString("R", CultureInfo.InvariantCulture)).Append("</double>");
            else if (v is DateTime) sb.Append("<dateTime.iso8601>").Append(((DateTime)v).ToString("yyyyMMdd'T'HH:mm:ss", CultureInfo.InvariantCulture)).Append("</dateTime.iso8601>");
            else if (v is IDictionary)
            {
                sb.Append("<struct>");
                foreach (DictionaryEntry de in (IDictionary)v)
                {
                    sb.Append("<member><name>").Append(Escape(Convert.ToString(de.Key, CultureInfo.InvariantCulture))).Append("</name>");
                    Value(sb, de.Value);
                    sb.Append("</member>");
                }
                sb.Append("</struct>");
            }
            else if (v is IEnumerable)
            {
                sb.Append("<array><data>");
                // A byte[] lands here and goes out as an array of i4 values, where the library
                // writes it as base64.
                foreach (object o in (IEnumerable)v) Value(sb, o);
                sb.Append("</data></array>");
            }
            else sb.Append("<string>").Append(Escape(Convert.ToString(v, CultureInfo.InvariantCulture))).Append("</string>");
            sb.Append("</value>");
        }

        static object Parse(XmlElement value)
        {
            if (value == null) return null;
            XmlElement t = null;
            foreach (XmlNode n in value.ChildNodes) if (n is XmlElement) { t = (XmlElement)n; break; }
            if (t == null) return value.InnerText;
            switch (t.Name)
            {
                case "i4":
                case "int":
                    return int.Parse(t.InnerText.Trim(), CultureInfo.InvariantCulture);
                case "double":
                    return double.Parse(t.InnerText.Trim(), CultureInfo.InvariantCulture);
                case "boolean":
                    return t.InnerText.Trim() == "1";
                case "string":
                    return t.InnerText;
                case "dateTime.iso8601":
                    return DateTime.ParseExact(t.InnerText.Trim(), "yyyyMMdd'T'HH:mm:ss", CultureInfo.InvariantCulture);
                case "array":
                    var items = new List<object>();
                    XmlElement data = Child(t, "data");
                    if (data != null)
                        foreach (XmlNode n in data.ChildNodes)
                            if (n is XmlElement && n.Name == "value") items.Add(Parse((XmlElement)n));
                    return items.ToArray();
                case "struct":
                    var st = new Hashtable();
                    foreach (XmlNode n in t.ChildNodes)
                        if (n is XmlElement && n.Name == "member")
                            st[Child((XmlElement)n, "name").InnerText] = Parse(Child((XmlElement)n, "value"));
                    return st;
                // A base64 value, like any other type not listed above, comes back as its raw text
                // here, where the library decodes it to a byte[].
                default:
                    return t.InnerText;
            }
        }

        static string Escape(string s)
        {
            return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;");
        }
    }
}
