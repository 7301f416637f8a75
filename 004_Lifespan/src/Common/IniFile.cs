using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Lifespan.Common
{
	/// <summary>
	/// Reads and writes one INI file through the Windows profile string API.
	/// </summary>
	public class IniFile
	{
		// PInvoke declaration for WritePrivateProfileString:
		[DllImport("kernel32")]
		static extern long WritePrivateProfileString(
		   string section,
		   string key,
		   string val,
		   string filePath);
		// PInvoke declaration for GetPrivateProfileString:
		[DllImport("kernel32")]
		static extern int GetPrivateProfileString(
		   string section,
		   string key,
		   string def,
		   StringBuilder retVal,
		   int size,
		   string filePath);
		 
		// filename will be set on construction:
		string filename;
		
		public IniFile(string file)
		{
		   filename = file;
		}
		
		public string MoveSystemIniFileIfNeeded(string currentlocation)
		{
			try
			{
				// Once a copy exists in the Internet cache folder it is never replaced, so later
				// changes to the source file do not reach it.
				string newlocation=System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.InternetCache),"SYSTEM.INI");
				if(!System.IO.File.Exists(newlocation))
				{
					System.IO.File.Copy(currentlocation,newlocation);
				}
				return newlocation;
			}catch
			{return currentlocation;}
		}
		/// <summary>
		/// Write a value to the INI file in the specified section
		/// </summary>
		/// <param name="Section">section to write to</param>
		/// <param name="Key">Key to write to</param>
		/// <param name="Value">Value to write</param>
		public void IniWriteValue(string Section, string Key, string Value) 
		{
			WritePrivateProfileString(Section, Key, Value, filename);
		}
		/// <summary>
		/// Read an individual value from the INI file
		/// </summary>
		/// <param name="Section">Section to use</param>
		/// <param name="Key">Key to read value from</param>
		/// <returns>A string</returns>
		public string IniReadValue(string Section, string Key) 
		{
			// Initalise the buffer for the returned string.
			System.Text.StringBuilder buffer = new System.Text.StringBuilder(1000);
			// Read the value from the nominated section/key into the return buffer.
			GetPrivateProfileString(Section, Key, "", buffer, 1000, filename);
			// Values are cut to fit the 1000-character buffer; a missing key or section reads as
			// an empty string.
			return buffer.ToString();
		}

	}
}
