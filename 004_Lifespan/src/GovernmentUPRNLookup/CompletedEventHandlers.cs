using System.CodeDom.Compiler;

namespace Lifespan.GovernmentUPRNLookup
{
	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void AdvancedsearchCompletedEventHandler(object sender, AdvancedsearchCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void SimplesearchCompletedEventHandler(object sender, SimplesearchCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void VersionCompletedEventHandler(object sender, VersionCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void getFormattedAddressFromTempIdCompletedEventHandler(object sender, getFormattedAddressFromTempIdCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void getFormattedAddressFromUPRNCompletedEventHandler(object sender, getFormattedAddressFromUPRNCompletedEventArgs e);
}
