// Stand-in for the DWGTOPDFXLib COM component (DWG drawing to PDF), which exists only as a
// Windows COM server. No served package or Debian tool reads DWG files, so Convert cannot do the
// conversion here: it checks its input and then reports that DWG conversion is not available,
// through the exception the caller (Utilities.DWGToPDF) already shows to the user.
using System;
using System.IO;

namespace DWGTOPDFXLib
{
    public class ConvertPDFClass
    {
        public int Width { get; set; }
        public int Height { get; set; }
        public int ColorMode { get; set; }
        public string InputFile { get; set; }
        public string PsPath { get; set; }

        public void Convert(string pdfPath)
        {
            if (String.IsNullOrEmpty(InputFile) || !File.Exists(InputFile))
                throw new FileNotFoundException("The drawing to convert was not found.", InputFile);
            throw new NotSupportedException("Converting DWG drawings to PDF needs the DWG to PDF converter, which is not installed on this machine. Open \"" + InputFile + "\" in a DWG viewer instead.");
        }
    }
}
