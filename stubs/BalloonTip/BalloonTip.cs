// Stand-in for the BalloonTip library (not served): only the members LifespanCommon calls, showing
// the message as a balloon through System.Windows.Forms.ToolTip.
using System.Windows.Forms;

namespace BalloonTip
{
    public enum TooltipIcon { None = 0, Info = 1, Warning = 2, Error = 3 }

    /// <summary>A balloon with a title, icon and text, pointing at its Parent control.</summary>
    public class EditBalloon
    {
        public string Title { get; set; }
        public TooltipIcon TitleIcon { get; set; }
        public string Text { get; set; }
        public Control Parent { get; set; }

        static ToolTip shown;

        /// <summary>Shows the balloon under the parent for five seconds, replacing any balloon shown before.</summary>
        public void Show()
        {
            if (shown != null) shown.Dispose();
            shown = new ToolTip { IsBalloon = true, ToolTipTitle = Title ?? "", ToolTipIcon = (ToolTipIcon)TitleIcon };
            shown.Show(Text ?? "", Parent, 0, Parent.Height, 5000);
        }
    }
}
