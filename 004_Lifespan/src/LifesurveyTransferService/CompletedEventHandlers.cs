using System.CodeDom.Compiler;
using System.ComponentModel;

namespace Lifespan.LifesurveyTransferService
{
	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void AuthenticateCompanyUserCompletedEventHandler(object sender, AuthenticateCompanyUserCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void AuthenticateDeaUserCompletedEventHandler(object sender, AuthenticateDeaUserCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void DownloadChunkCompletedEventHandler(object sender, DownloadChunkCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void DownloadCompleteCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void GetFileSizeCompletedEventHandler(object sender, GetFileSizeCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void GetMaxRequestLengthCompletedEventHandler(object sender, GetMaxRequestLengthCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void HelloWorldCompletedEventHandler(object sender, HelloWorldCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void LifespanDownloadRequestCompletedEventHandler(object sender, LifespanDownloadRequestCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void LifespanRequestAllOutstandingUploadsCompletedEventHandler(object sender, LifespanRequestAllOutstandingUploadsCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void LifespanRequestAllUsersCompletedEventHandler(object sender, LifespanRequestAllUsersCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void LifespanRequestCompanyOutstandingUploadsCompletedEventHandler(object sender, LifespanRequestCompanyOutstandingUploadsCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void LifespanRequestCompanyUsersCompletedEventHandler(object sender, LifespanRequestCompanyUsersCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void LifespanUploadRequestCompletedEventHandler(object sender, LifespanUploadRequestCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void SurveyorDownloadRequestCompletedEventHandler(object sender, SurveyorDownloadRequestCompletedEventArgs e);

	[GeneratedCode("System.Web.Services", "4.0.30319.1")]
	public delegate void SurveyorRequestAllOutstandingUploadsCompletedEventHandler(object sender, SurveyorRequestAllOutstandingUploadsCompletedEventArgs e);
}
