/*
 * Carries the outcome of an HttpWrapper call: the raw Content, the HTTP status and error details,
 * with the generic subclass adding a deserialized Result. Both constructors are protected
 * internal, so instances are created within the assembly or by subclasses.
 */
using System;
using System.Net;

namespace Lifespan.Core
{
  public class HttpWrapperResponse
  {
    protected internal HttpWrapperResponse()
    {
      this.Content = null;
      this.StatusCode = HttpStatusCode.OK;
      this.ExceptionCode = WebExceptionStatus.Success;
      this.Exception = string.Empty;
    }

    public string Content { get; internal set; }
    public HttpStatusCode StatusCode { get; internal set; }
    public WebExceptionStatus ExceptionCode { get; set; }
    public string Exception { get; set; }
  }

  public class HttpWrapperResponse<T> : HttpWrapperResponse
  {
    protected internal HttpWrapperResponse()
    {
      this.Result = default(T);
    }

    public T Result { get; internal set; }

  }
}
