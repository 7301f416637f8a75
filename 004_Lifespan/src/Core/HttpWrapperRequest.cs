/*
 * Describes one HTTP call for HttpWrapper: the method, the Accept and Content-Type headers,
 * optional credentials, and a body produced by XML-serializing an object. Both headers default to
 * application/xml and the body defaults to an empty string.
 */
using System.IO;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace Lifespan.Core
{
  public class HttpWrapperRequest
  {
    public string Body { get; private set; }
    public string Accept { get; private set; }
    public string ContentType { get; private set; }
    public HttpMethod Method { get; private set; }
    public NetworkCredential Credentials { get; set; }

    public HttpWrapperRequest(HttpMethod method)
    {
      this.Method = method;
      this.ContentType = "application/xml";
      this.Accept = "application/xml";
      this.Body = string.Empty;

      this.Credentials = null;
    }

    /// <summary>
    /// Does nothing unless the method is PUT or POST. The object is serialized as UTF-8 into
    /// memory, then the stream is rewound and read back as a string. The reader detects and drops
    /// the encoding preamble, so Body holds only the XML text.
    /// </summary>
    public void AddBody<T>(T body)
    {
      if (this.Method == HttpMethod.PUT || this.Method == HttpMethod.POST)
      {
        XmlSerializer xmlser = new XmlSerializer(typeof(T));

        using (MemoryStream stream = new MemoryStream())
        {
          using (XmlTextWriter writer = new XmlTextWriter(stream, Encoding.UTF8))
          {
            xmlser.Serialize(writer, body);
            writer.Flush();

            stream.Seek(0, SeekOrigin.Begin);

            using (StreamReader streamReader = new StreamReader(stream))
            {
              this.Body = streamReader.ReadToEnd();
              streamReader.Close();

            }
          }
        }
      }
    }

    public void SetAccept(string accept)
    {
      this.Accept = accept;
    }

    public void SetContentType(string contentType)
    {
      this.ContentType = contentType;
    }

    public void SetCredentials(string username, string password)
    {
      this.Credentials = new NetworkCredential(username, password);
    }
  }
}
