/*
 * Builds one merged report document from a template and database rows, then saves it.
 * GenerateWordDocument runs the main query, clones the template once per row and mail-merges that
 * row into the clone. It can also drop an organisation logo and a photograph into bookmarks, and
 * it fills nested regions from per-row queries or cached tables. Each finished clone's sections
 * are appended to a single document, which is saved in the chosen format and then opened or
 * announced. Progress events report loading, each row and export, and CancelledEvent fires when
 * the run ends, whether it succeeded or failed.
 */
using System;
using System.IO;
using System.Data;
using System.Windows.Forms;
using Aspose.Words;
using Aspose.Words.Reporting;
using Aspose.Words.Drawing;
using System.Collections.Generic;
namespace Lifespan.Core
{
	public  class AsposeWordsWrapper
	{
		/// <summary>
		/// Read once for every main row. Each entry adds one merge region to that row's section.
		/// </summary>
		public List<RegionQuery> RegionQueries;
		public Document WordDocument ;
		
		public delegate void ResetProgressEventDelegate(int maximum,int step);
		public event ResetProgressEventDelegate ResetProgressEvent;
		public delegate void UpdateProgressEventDelegate(string ProgressText,bool PerformAStep);
		public event UpdateProgressEventDelegate UpdateProgressEvent;
		public delegate void CancelledEventDelegate();
		public event CancelledEventDelegate CancelledEvent;
		
		private Document TemplateDocument;
		private string Sql;
		private string PhotographFieldName;
		private bool ShowsOrganisationLogo;
		private IFieldMergingCallback MergeHandler;
		private bool LaunchAfterExport;
		private SaveFormat format;
		public string CustomReportName;
		// The thread that made the wrapper (a window's) shows the saved-file message: under Mono a dialog on the
		// worker thread pumps the window's X connection beside it, which hangs or crashes the program.
		private readonly System.Threading.SynchronizationContext Creator = System.Threading.SynchronizationContext.Current;
		
		/// <summary>
		/// Describes one nested merge region and where its child rows come from. They come either
		/// from a SQL query filtered by the parent's key, or from a preloaded DataTable filtered in
		/// memory.
		/// </summary>
		public class RegionQuery
		{
			public string Sql ;
			public string ParentFieldName;
			public string OrderBy;
			public string RegionName;
			
			/// <summary>
			/// Set only by the DataTable constructor. HasCachedData tests this field to choose the
			/// in-memory path over a per-row query.
			/// </summary>
			private DataTable Table;
			public RegionQuery(string SqlIn,string ParentFieldNameIn,string OrderByIn,string RegionNameIn)
			{
				Sql=SqlIn;
				ParentFieldName=ParentFieldNameIn;
				OrderBy=OrderByIn;
				RegionName=RegionNameIn;
			}
			public RegionQuery(DataTable TableIn,string ParentFieldNameIn,string OrderByIn,string RegionNameIn)
			{
				ParentFieldName=ParentFieldNameIn;
				OrderBy=OrderByIn;
				RegionName=RegionNameIn;
				Table=TableIn;
			}
			/// <summary>
			/// Filters with DataTable.Select and sorts ascending by OrderBy. The matches are
			/// imported into an empty copy of the table's schema, so the result is detached from
			/// the cache. It throws when there is no cached table.
			/// </summary>
			public DataTable GetDataTable(string Criteria){
				if(Table==null)throw new Exception("The RegionQuery class must have a valid DataTable set to its Table property in order to use this method");
				DataRow[] rows=Table.Select(Criteria,OrderBy + " ASC");
				DataTable result=Table.Clone();
				for(int i=0;i<=rows.Length-1;i++)
				{
					result.ImportRow(rows[i]); 
				}
				return result;
			}
			public bool HasCachedData{
				get
				{
					return(!(Table==null));
				}
			}
		}
		public AsposeWordsWrapper(Document TemplateDocumentIn, string SqlIn, List<RegionQuery> RegionQueriesIn, string PhotographFieldNameIn, bool ShowsOrganisationLogoIn, IFieldMergingCallback MergeHandlerIn,bool LaunchAfterExportIn, SaveFormat formatIn)
		{
			TemplateDocument=TemplateDocumentIn;
			Sql=SqlIn;
			RegionQueries=RegionQueriesIn;
			PhotographFieldName=PhotographFieldNameIn;
			ShowsOrganisationLogo=ShowsOrganisationLogoIn;
			MergeHandler=MergeHandlerIn;
			LaunchAfterExport=LaunchAfterExportIn;
			format=formatIn;
		}
		
		/// <summary>
		/// Leaves Sql unset. The parameterless GenerateWordDocument therefore throws for an
		/// instance built this way, and callers must use the eight-argument overload.
		/// </summary>
		public AsposeWordsWrapper(Document TemplateDocumentIn, List<RegionQuery> RegionQueriesIn)
		{
			TemplateDocument=TemplateDocumentIn;
			RegionQueries=RegionQueriesIn;
		}
		
		public void GenerateWordDocument()
		{
			// The template and SQL are supplied together only by the eight-argument constructor.
			if(TemplateDocument==null || String.IsNullOrEmpty(Sql))
				throw new Exception("Class must be initialised before attempting to generate document.");
				else
					GenerateWordDocument(TemplateDocument, Sql, RegionQueries, PhotographFieldName, ShowsOrganisationLogo, MergeHandler, LaunchAfterExport, format);
		}
		
		public AsposeWordsWrapper()
		{
		}
		
		public void GenerateWordDocument(Document TemplateDocument, string Sql, List<RegionQuery> RegionQueries, string PhotographFieldName, bool ShowsOrganisationLogo, IFieldMergingCallback MergeHandler,bool LaunchAfterExport, SaveFormat format)
		{
			Lifespan.Common.SQLServer _SQLServer;
			_SQLServer=Utilities.CreateSqlServer();
			try{
				
				// Open the template document.
				Document dstDoc = TemplateDocument;
				
				// The best way to preserve section formatting when merging documents is to join all documents
				// into one using the Document.AppendDocument method then do mail merge for sections which is then 
				// guaranteed to maintain formatting of each individual section.
				Document doc1 = dstDoc.Clone();
				// The clone keeps the template's styles and settings. Clearing its sections leaves
				// an empty shell, so the output holds only the per-row sections appended below.
				doc1.Sections.Clear();
				
				// The logo is inserted only when it was requested and the file exists, which
				// avoids failing on every row.
				ShowsOrganisationLogo=(ShowsOrganisationLogo && System.IO.File.Exists(SystemSettings.LogoName));
				
				Shape shape=null;
				DocumentBuilder builder=null;
				DoubleSize size=default(DoubleSize);
				string photopath=default(string);
				
				string OrganisationLogoPath=SystemSettings.LogoName;
				string photoFolderPath=SystemSettings.PhotoPath;
				
				if(UpdateProgressEvent!=null)UpdateProgressEvent("Loading Data...",true);
				DataTable dt=_SQLServer.GetDataTable(Sql);
				
				// Sizes the progress bar to one step per row. The step at the end of each loop
				// iteration advances it.
				if(ResetProgressEvent!=null) ResetProgressEvent(dt.Rows.Count,1);
				foreach(DataRow dr in dt.Rows)
				{
					// A fresh clone is needed per row because mail merge replaces the merge fields
					// in place. Reusing one copy would leave no fields for the next row.
					Document doc=dstDoc.Clone();
					if(MergeHandler != null){doc.MailMerge.FieldMergingCallback=MergeHandler;}
					doc.MailMerge.Execute(dr);
					
					if(ShowsOrganisationLogo)
					{
						builder=new DocumentBuilder(doc);
						
						builder.MoveToBookmark("OrganisationLogo");
						shape = builder.InsertImage(OrganisationLogoPath);
						
						// Scales the logo to fit a 205 by 78 box, keeping its aspect ratio.
						size=GetMaximumImageSize(shape.Width,shape.Height,205,78);
						shape.Height=size.height;shape.Width=size.width;
					}
					if(!String.IsNullOrEmpty(PhotographFieldName))
					{
						if(!String.IsNullOrEmpty(dr[PhotographFieldName].ToString()))
						{
							// Rooted paths from the row are used as they are. Anything else is
							// treated as relative to the configured photo folder.
							if(System.IO.Path.IsPathRooted(dr[PhotographFieldName].ToString()))
							{
								photopath=dr[PhotographFieldName].ToString();
							}else
							{
								photopath=System.IO.Path.Combine(photoFolderPath,(dr[PhotographFieldName]).ToString());
							}
							if(File.Exists(photopath))
							{
								builder=new DocumentBuilder(doc);
								builder.MoveToBookmark("MainPhotograph");
								shape = builder.InsertImage(photopath);
								size=GetMaximumImageSize(shape.Width,shape.Height,260,153);
								shape.Height=size.height; shape.Width=size.width;
							}
						}
					}
					if(RegionQueries!=null){
						foreach(RegionQuery q in RegionQueries)
						{
							DataTable rdt;
							if(q.HasCachedData){
								// Builds a filter such as [PersonId] = 42 for a numeric key, or
								// [Name] = 'O''Brien' for text, via ToLiteral.
								rdt=q.GetDataTable("[" + q.ParentFieldName + "] = " + ToLiteral(dr[q.ParentFieldName]));
							}else{
								rdt=_SQLServer.GetDataTable(q.Sql + " where [" + q.ParentFieldName + "] = " + ToLiteral(dr[q.ParentFieldName]) + "order by " + q.OrderBy);
							}
							// ExecuteWithRegions matches a table to a region by name, so the table
							// must carry the region's name.
							rdt.TableName=q.RegionName;
							doc.MailMerge.ExecuteWithRegions(rdt);
						}
					}
					AppendToDocument(doc1,doc);
					if(UpdateProgressEvent!=null)UpdateProgressEvent("Compiling Report...",true);
				}
				// Exposes the merged result to callers after generation.
				WordDocument=doc1;
				string Output=SaveDocument(doc1,format);
				if(LaunchAfterExport){
					Utilities.OpenInProgram(Output);
				}else{
					System.Threading.SendOrPostCallback saved = state => System.Windows.Forms.MessageBox.Show("Your file has been saved to " + Output,"Information",System.Windows.Forms.MessageBoxButtons.OK,System.Windows.Forms.MessageBoxIcon.Information);
					// Send blocks the worker until the dialog is closed on the creating thread.
					// Without a captured context, the message is shown on the current thread.
					if(Creator!=null) Creator.Send(saved,null); else saved(null);
				}
			}catch(Exception ex)
			{
				// Failures are reported here and not rethrown, so callers learn of the end only
				// through CancelledEvent.
				Utilities.HandleException("Unable to Generate Document at this time.",ex);
			}finally
			{
				_SQLServer.Dispose();
				// Runs after both success and failure, so listeners can always reset their
				// progress state.
				if(CancelledEvent!=null)CancelledEvent();
			}
		}
		/// <summary>
		/// Append the given source document to the end of the destination document. The documents must belong to the same Aspose.Words
		/// product, e.g. both can not be Aspose.Words for .NET and Aspose.Words for Java.
		/// </summary>
		public void AppendToDocument(Document dstDoc, Document srcDoc)
		{
			// Loop through all sections in the source document.
			for(int node=0;node<=srcDoc.Sections.Count-1;node++)
			{
				// Because we are copying a section from one document to another,
				// it is necessary to import the Section node into the current document.
				// This adjusts any document specific references to styles, lists, etc.
				//
				// Importing the node creates a copy of the Section node that is ready to 
				// be inserted into the destination document.
				Section importedSection = (Section)dstDoc.ImportNode(srcDoc.Sections[node], true);
				
				// Now the new section can be appended to the destination document.
				dstDoc.Sections.Add(importedSection);
			}
		}
		
		public string SaveDocument(Document doc, SaveFormat format)
		{
			string ext;
			string advname;string path,fname;
			try{
				if(UpdateProgressEvent!=null)UpdateProgressEvent("Exporting Report, Please Wait...",true);
				switch(format)
				{
					case SaveFormat.Text:
						ext = ".txt";
						break;
					case SaveFormat.Rtf:
						ext=".rtf";
						break;
					case SaveFormat.Html:
						ext=".html";
						break;
					case SaveFormat.Pdf:
						ext=".pdf";
						break;
					case SaveFormat.Doc:
					default:
						ext=".doc";
						break;
				}
				
				// The custom name's own extension is swapped for the format's. For example,
				// report.docx saved as Pdf becomes report.pdf.
				if(CustomReportName!=string.Empty && CustomReportName!=null){
					advname=Path.GetExtension(CustomReportName);
					fname=CustomReportName.Substring(0,CustomReportName.Length - advname.Length);
					path=fname + ext;
				}else
				{
					// With no custom name, the file goes to My Documents, named by the current
					// tick count to keep names distinct.
					path =System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments),DateTime.Now.Ticks + ext);
				}
				doc.Save(path,format);
				return path;
			}catch(Exception ex)
			{
				throw ex;
			}
		}
		
		/// <summary>
		/// Formats a key value as a SQL or DataTable filter literal. Numbers use the invariant
		/// culture, so 1.5 stays 1.5 instead of 1,5. Any other type is quoted, with single quotes
		/// doubled.
		/// </summary>
		private static string ToLiteral(object value)
		{
			switch(Type.GetTypeCode(value.GetType()))
			{
				case TypeCode.Byte: case TypeCode.SByte:
				case TypeCode.Int16: case TypeCode.UInt16:
				case TypeCode.Int32: case TypeCode.UInt32:
				case TypeCode.Int64: case TypeCode.UInt64:
				case TypeCode.Decimal: case TypeCode.Double: case TypeCode.Single:
					return Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);
				default:
					return "'" + value.ToString().Replace("'", "''") + "'";
			}
		}
		
		/// <summary>
		/// Fits an image into a box while keeping its aspect ratio, scaling along whichever side
		/// overflows more. For example, 410 by 78 into 205 by 78: 410/205 = 2 beats 78/78 = 1, so
		/// the width becomes 205 and the height becomes 78 × 205/410 = 39.
		/// </summary>
		public static DoubleSize GetMaximumImageSize(double width,double height,double maxwidth,double maxheight)
		{
			
			double actualheight=height;
			double actualwidth=width;
			double currentwidth;double currentheight;
			if(width/maxwidth>height/maxheight)
			{
				// Sort out for width
				currentwidth=width;
				actualwidth=maxwidth;
				actualheight=height*(maxwidth/currentwidth);
				if(actualheight>maxheight){
					actualwidth=actualwidth*(maxheight/actualheight);
					actualheight=maxheight;
				}
			}else{
				// Sort out for height
				currentheight=height;
				actualheight=maxheight;
				actualwidth=width* (maxheight/currentheight);
				if(actualwidth>maxwidth){
					actualheight=actualheight*(maxheight/actualwidth);
					actualwidth=maxwidth;
				}
			}
			return new DoubleSize(actualwidth,actualheight);
		}
		
		public class DoubleSize{
			public double width;
			public double height;
			public DoubleSize(double widthIn,double heightIn)
			{
				width=widthIn;
				height=heightIn;
			}
		}
	}
}
