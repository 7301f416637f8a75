// Part of the stand-in for the remote services (see Program.cs): the product (boiler) database of
// the Lifespan SAP web site, which the program's Update Boiler Database jobs (RdSAP 2005, RdSAP 2009
// and 9.91) download. GET /ProductDatabase answers with the plain product data file of the data
// folder (ProductDatabase/ProductDatabase.txt; the file shipped beside this program is put there
// when the folder has none), whose form ProductDatabase.txt describes.
using System.IO;
using System.Net;

namespace LifespanServices
{
    class ProductDatabase
    {
        readonly string file;

        public ProductDatabase(string folder)
        {
            file = Path.Combine(folder, "ProductDatabase.txt");
            if (!File.Exists(file))
            {
                Directory.CreateDirectory(folder);
                File.Copy(Path.Combine(Path.GetDirectoryName(typeof(ProductDatabase).Assembly.Location), "ProductDatabase.txt"), file);
            }
        }

        public void Handle(HttpListenerResponse response)
        {
            byte[] data = File.ReadAllBytes(file);
            response.ContentType = "text/plain; charset=utf-8";
            response.ContentLength64 = data.Length;
            response.OutputStream.Write(data, 0, data.Length);
        }
    }
}
