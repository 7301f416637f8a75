/*
 * Classifies a measure's status text by exact, case-sensitive comparison, so null or any other
 * text matches neither check.
 */
using System.Windows.Forms;
using Aspose.Words;
using Aspose.Cells;

namespace Lifespan {
 public partial class FormRdSAP2009_ALTAZO : Form {

    private bool IsRecommended(string strStatus) {
        return (strStatus == "Recommended");
    }

    /// <summary>
    /// Both status spellings count as already installed.
    /// </summary>
    private bool IsAlreadyInstalled(string strStatus) {
        return (strStatus == "Already Installed" || strStatus == "Equivalent Already Installed");
    }
  }
} 
