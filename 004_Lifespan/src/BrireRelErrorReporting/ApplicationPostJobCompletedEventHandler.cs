using System.CodeDom.Compiler;

namespace Lifespan.BrireRelErrorReporting
{
	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void ApplicationPostJobCompletedEventHandler(object sender, ApplicationPostJobCompletedEventArgs e);
}
