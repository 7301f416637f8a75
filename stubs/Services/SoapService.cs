// Part of the stand-in for the remote SOAP services (see Program.cs): reads a SOAP 1.1 request,
// calls the handler method named by the body element, and writes its result or a SOAP fault.
// Parameters and results go through XmlSerializer with the program's own data classes.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Reflection;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace LifespanServices
{
    class SoapService
    {
        const string Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        /// <summary>Largest request body taken, in bytes (LifesurveyTransfer.GetMaxRequestLength reports it).</summary>
        public const int MaxRequestLength = 4 * 1024 * 1024;
        /// <summary>Host and port the current request was sent to, so an address returned reaches this listener.</summary>
        public static readonly System.Threading.ThreadLocal<string> RequestHost = new System.Threading.ThreadLocal<string>();
        static readonly Dictionary<string, XmlSerializer> serializers = new Dictionary<string, XmlSerializer>();

        readonly string ns;
        readonly object handler;

        public SoapService(string ns, object handler)
        {
            this.ns = ns;
            this.handler = handler;
        }

        public void Handle(HttpListenerContext context)
        {
            string op = null;
            string reply;
            try
            {
                if (context.Request.ContentLength64 > MaxRequestLength)
                    throw new InvalidOperationException("Maximum request length exceeded.");
                var request = new XmlDocument();
                request.Load(context.Request.InputStream);
                var names = new XmlNamespaceManager(request.NameTable);
                names.AddNamespace("soap", Soap);
                XmlElement call = request.SelectSingleNode("/soap:Envelope/soap:Body/*", names) as XmlElement;
                MethodInfo method = call == null || call.NamespaceURI != ns ? null
                    : handler.GetType().GetMethod(call.LocalName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly);
                if (method == null)
                    throw new InvalidOperationException("Unknown operation " + (call == null ? "" : "{" + call.NamespaceURI + "}" + call.LocalName));
                op = method.Name;
                RequestHost.Value = context.Request.Url.Authority;

                ParameterInfo[] parameters = method.GetParameters();
                object[] values = new object[parameters.Length];
                for (int i = 0; i < parameters.Length; i++)
                {
                    Type type = parameters[i].ParameterType;
                    XmlElement element = call[parameters[i].Name, ns];
                    values[i] = element == null ? (type.IsValueType ? Activator.CreateInstance(type) : null)
                        : Serializer(type, parameters[i].Name).Deserialize(element.CreateNavigator().ReadSubtree());
                }

                object result;
                try { result = method.Invoke(handler, values); }
                catch (TargetInvocationException ex) { System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw(); throw; }

                var body = new StringBuilder();
                using (XmlWriter writer = XmlWriter.Create(body, new XmlWriterSettings { OmitXmlDeclaration = true }))
                {
                    writer.WriteStartElement(op + "Response", ns);
                    if (method.ReturnType != typeof(void) && result != null)
                        Serializer(method.ReturnType, op + "Result").Serialize(writer, result);
                    writer.WriteEndElement();
                }
                reply = body.ToString();
                context.Response.StatusCode = 200;
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine((op ?? "?") + ": " + ex);
                // As an ASP.NET web service reports an exception thrown by the operation.
                reply = "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>"
                    + System.Security.SecurityElement.Escape("Server was unable to process request. ---> " + ex.Message)
                    + "</faultstring><detail /></soap:Fault>";
                context.Response.StatusCode = 500;
            }
            byte[] bytes = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"" + Soap
                + "\" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"><soap:Body>"
                + reply + "</soap:Body></soap:Envelope>");
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
        }

        XmlSerializer Serializer(Type type, string element)
        {
            string key = type.AssemblyQualifiedName + "|" + element + "|" + ns;
            lock (serializers)
            {
                if (!serializers.TryGetValue(key, out XmlSerializer serializer))
                    serializers[key] = serializer = new XmlSerializer(type, new XmlRootAttribute(element) { Namespace = ns });
                return serializer;
            }
        }
    }
}
