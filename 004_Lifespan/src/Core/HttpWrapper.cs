/*
 * Sends HTTP requests described by an HttpWrapperRequest and records the outcome in an
 * HttpWrapperResponse instead of throwing for HTTP failures. Each Send call first builds an
 * HttpWebRequest from the request's method, headers, credentials and body. It then issues that
 * request, which fills the response's Content and StatusCode or, on a WebException, its error
 * fields. The generic Send also parses Content as XML into T when the status is OK. The optional
 * logfile is checked for null before every write, so logging is skipped when it is unset.
 */
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace Lifespan.Core
{
  /*
   * http://www.w3.org/Protocols/rfc2616/rfc2616.html
   * http://msdn2.microsoft.com/en-us/library/system.net.httpwebrequest.aspx
   * http://msdn2.microsoft.com/en-us/library/system.net.webrequest.aspx
   */
  public class HttpWrapper
  {
    #region Properties

    /// <summary>
    /// Passed to the writer's Namespaces flag in Send&lt;T&gt; when Content is written out as XML
    /// again before deserialization.
    /// </summary>
    public bool UseNamespaces { get; set; }
    /// <summary>
    /// Optional log sink; every logging block tests it for null before writing.
    /// </summary>
    public LogFile logfile { get; set; }
    #endregion
    #region Public Methods

    /// <summary>
    /// The build step and the issue step sit in separate try blocks that log and swallow
    /// exceptions. The caller therefore gets a response object back rather than an exception, and
    /// must inspect its StatusCode and Exception fields.
    /// </summary>
    public HttpWrapperResponse Send(HttpWrapperRequest request, string target)
    {
		HttpWebRequest webRequest = null;
        HttpWrapperResponse response=null;
        #region Perform Check to see if the address is valid
	    try
        {
            if (logfile != null)
            {
                logfile.WriteSeparatorToLog();
                logfile.WriteToLog("Start Building web request with request :" + request.ToString() + "and target:" + target);
                logfile.WriteToLog("Request type is " + request.GetType() + "and method : " + request.Method);
                logfile.WriteSeparatorToLog();
            }
            webRequest = this.BuildWebRequest(request, target);
            if (logfile != null)
            {
                logfile.WriteToLog("Finished building web request...");
            }
        }
        catch (Exception ex)
        {
            if (logfile != null)
            {
                logfile.WriteSeparatorToLog();
                logfile.WriteExceptionToLog("Web request failed with :" + request.ToString() + "and target:" + target);
                logfile.WriteExceptionToLog("The web request failed.." + ex.Message);
                logfile.WriteSeparatorToLog();
            }
        }
        #endregion
        #region HttpWrapper Response
        try
        {
            // Created inside the try but assigned to the outer variable, so the catch block below
            // can still return it.
            response = new HttpWrapperResponse();
            if (logfile != null)
            {
                logfile.WriteSeparatorToLog();
                logfile.WriteToLog("Start Building web response with " + request.ToString() + "and response" + response);
                logfile.WriteToLog("response type is " + response.GetType());
                logfile.WriteSeparatorToLog();
            }
            this.IssueWebRequest(response, webRequest);
            if (logfile != null)
            {
                logfile.WriteToLog("Finished Building web response...");
            }
        }
        catch(Exception exp)
        {
            if (logfile != null)
            {
                logfile.WriteSeparatorToLog();
                logfile.WriteExceptionToLog("Web request failed with :" + request.ToString() + "and response:" + response);
                logfile.WriteExceptionToLog("The web response failed.." + exp.Message);
                logfile.WriteSeparatorToLog();
            }
        }
        #endregion
        return response;
   }

    /// <summary>
    /// Unlike Send, this does not catch errors from building or issuing, other than the
    /// WebExceptions that IssueWebRequest handles, so they reach the caller. Only the XML parsing
    /// step is guarded, and its message is stored in response.Exception.
    /// </summary>
    public HttpWrapperResponse<T> Send<T>(HttpWrapperRequest request, string target)
    {
      HttpWebRequest webRequest = this.BuildWebRequest(request, target);

      HttpWrapperResponse<T> response = new HttpWrapperResponse<T>();

      this.IssueWebRequest(response, webRequest);

      // The status stays OK only when GetResponse succeeded, because IssueWebRequest overwrites it
      // with Unused or the server's status on a WebException. A 404, for instance, leaves Result
      // at default(T).
      if (response.StatusCode == HttpStatusCode.OK)
      {
        try
        {
          using (MemoryStream resultStream = new MemoryStream())
          {
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Indent = true;
            settings.OmitXmlDeclaration = false;

            // Content is copied into a UTF-8 stream after a written XML declaration, so the reader
            // sees it as a document; WriteRaw emits it without checking.
            using (XmlTextWriter resultWriter = new XmlTextWriter(resultStream, Encoding.UTF8))
            {
              resultWriter.Namespaces = UseNamespaces;

              resultWriter.WriteStartDocument();
              resultWriter.WriteRaw(response.Content);
              resultWriter.Flush();

              // Rewind after Flush so the reader starts at the declaration rather than at the end
              // of what was written.
              resultStream.Seek(0, SeekOrigin.Begin);

              XmlTextReader reader = new XmlTextReader(resultStream);
              // DTDs are skipped and no resolver is set, so external entities referenced by the
              // response are not fetched while parsing.
              reader.DtdProcessing = DtdProcessing.Ignore;
              reader.XmlResolver = null;

              XmlSerializer xmlser = new XmlSerializer(typeof(T));

              // CanDeserialize checks the first element against T's expected root name. On a
              // mismatch, Result keeps default(T) and Exception stays empty.
              if (xmlser.CanDeserialize(reader))
              {
                response.Result = (T)xmlser.Deserialize(reader);
              }
            }
          }
        }
        catch (Exception ex){ response.Exception = ex.Message; }//record the failure on the response
      }

      return response;
    }

    #endregion

    #region Private Methods

    /// <summary>
    /// Headers and credentials are set before any body is written, because HttpWebRequest rejects
    /// property changes once GetRequestStream has been called. Exceptions inside the try are logged
    /// and the request object is still returned. WebRequest.Create sits outside the try, so a
    /// malformed target throws to the caller.
    /// </summary>
    private HttpWebRequest BuildWebRequest(HttpWrapperRequest request, string target)
    {
      HttpWebRequest webRequest = WebRequest.Create(target) as HttpWebRequest;
      try
      {
        webRequest.AllowAutoRedirect = true;
        webRequest.Accept = request.Accept;
        // The enum name becomes the HTTP verb; for example, HttpMethod.POST gives "POST".
        webRequest.Method = request.Method.ToString();

        if (request.Method == HttpMethod.POST || request.Method == HttpMethod.PUT)
        {
          webRequest.ContentType = request.ContentType;
          // A POST or PUT with no body declares a zero length explicitly, since no request stream
          // is opened for it below.
          if (string.IsNullOrEmpty(request.Body))
          {
            webRequest.ContentLength = 0;
          }
        }

        if (request.Credentials != null)
        {
          webRequest.Credentials = request.Credentials;
        }

        // GET never sends a body. Body is filled only by AddBody, and only for PUT and POST, so in
        // practice those are the only methods that reach this write.
        if ((!string.IsNullOrEmpty(request.Body))
          && request.Method != HttpMethod.GET)
        {
          // Opening the request stream commits the headers. Disposing the writer closes the stream
          // and completes the body before GetResponse is called later.
          using (StreamWriter requestStream = new StreamWriter(webRequest.GetRequestStream()))
          {
            requestStream.Write(request.Body);
            requestStream.Close();
          }
        }
      }
      catch (Exception ex)
      {
        if (logfile != null)
        {
            logfile.WriteSeparatorToLog();
            logfile.WriteExceptionToLog("Web request failed with :" + request.ToString() + "and target :" + target);
            logfile.WriteExceptionToLog("The web response failed.." + ex);
            logfile.WriteSeparatorToLog();
        }
      }

      return webRequest;
    }

    /// <summary>
    /// Fills the response from the server's reply or, on a WebException, from the exception; any
    /// other exception type propagates to the caller.
    /// </summary>
    private void IssueWebRequest(HttpWrapperResponse response, HttpWebRequest webRequest)
    {
      try
      {
          if (logfile != null)
          {
              logfile.WriteToLog("Issue web Response starts..");
          }
        // GetResponse throws a WebException for error statuses such as 404 or 500, so this path
        // only handles successful replies.
        HttpWebResponse webResponse = webRequest.GetResponse() as HttpWebResponse;
        response.Content = this.GetWebResponse(webResponse.GetResponseStream());
        response.StatusCode = webResponse.StatusCode;
        if (logfile != null)
        {
            logfile.WriteToLog("Finish web response..");
        }
      }
      catch (WebException ex)
      {
        // Generic failure values are set first, with StatusCode Unused marking that no HTTP status
        // is known yet.
        if (ex.Status != WebExceptionStatus.Success)
        {
            response.Exception = ex.Message;
          response.ExceptionCode = ex.Status;
          response.StatusCode = HttpStatusCode.Unused;
          response.Content = null;
           if (logfile != null)
        {
            logfile.WriteExceptionToLog("Error occure while Issue web response,when status != success"+ex);
        }
        }

        // When the server did reply, its real status overrides Unused. A 404 therefore ends with
        // StatusCode NotFound, ExceptionCode ProtocolError and the exception message kept. The
        // reply is closed to release the connection.
        if (ex.Response != null && ex.Response is HttpWebResponse)
        {
          HttpWebResponse httpResponse = ex.Response as HttpWebResponse;
          response.StatusCode = httpResponse.StatusCode;
          response.Content = null;
          httpResponse.Close();
           if (logfile != null)
        {
            logfile.WriteExceptionToLog("Error occure while Issue web response,when response !=null and ex.Response is HttpWebResponse "+ex);
        }
        }
        
        // Runs for every WebException after the two cases above, so one failure can write up to
        // three log entries.
        if (logfile != null)
        {
            logfile.WriteExceptionToLog("Other web exceptions."+ex);
        }
      }
    }

    /// <summary>
    /// Reads the whole stream into one string using StreamReader's default UTF-8 decoding with
    /// byte-order-mark detection. Disposing the reader also closes the response stream.
    /// </summary>
    private string GetWebResponse(Stream responseStream)
    {
      string tempXml = string.Empty; 
      using (StreamReader streamReader = new StreamReader(responseStream))
      {
        tempXml = streamReader.ReadToEnd();
      }

      return tempXml;
    }

    #endregion
  }
}
