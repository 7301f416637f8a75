/*
 * Draws one styled line across a transparent Windows Forms panel whenever it paints. The
 * LineStyle, LineThickness and LineColour properties only store values in fields that OnPaint
 * reads, so a new setting shows on the next repaint. The line starts at the left edge and ends at
 * the right.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Lifespan
{
	/// <summary>
	/// Displays a dotted line
	/// </summary>
	public class DottedLine : System.Windows.Forms.Panel
	{
		// Required designer variable.
		private System.ComponentModel.Container components = null;

		#region "Construction, Creation, Initialisation & Disposal"
		
		/// <summary>
		/// These fields are internal, so other code in the assembly can change them without going
		/// through the properties.
		/// </summary>
		internal DashStyle _LineStyle = DashStyle.Dash;
		internal System.Drawing.Color _LineColour = Color.Gray;
		internal float _LineThickness = 1.0f;

		/// <summary>
		/// Managed components are released only when disposing is true, but the base panel is
		/// always disposed.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if ( disposing )
			{
				if ( components != null )
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.SuspendLayout();
			// 
			// LifespanDottedLine
			// 
            this.BackColor = System.Drawing.Color.Transparent;
            this.ResumeLayout(false);

		}
		#endregion

		public DottedLine() : base()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
		}
		#endregion
		
		#region Public Properties
		[System.ComponentModel.Browsable( true ), System.ComponentModel.Category( "Appearance" ), System.ComponentModel.Description( "Line style" ) ]
		public DashStyle LineStyle
		{
			get{ return _LineStyle; }
			set
			{
				_LineStyle = value;
			}
		}
		[System.ComponentModel.Browsable( true ), System.ComponentModel.Category( "Appearance" ), System.ComponentModel.Description( "Line thickness" ) ]
		public float LineThickness
		{
			get { return _LineThickness; }
			set
			{
				_LineThickness = value;
			}
		}
		
		[System.ComponentModel.Browsable( true ), System.ComponentModel.Category( "Appearance" ), System.ComponentModel.Description( "Line colour" ) ]
		public Color LineColour
		{
			get{ return _LineColour; }
			set
			{
				_LineColour = value;
			}
		}
		#endregion
		protected override void OnPaint( PaintEventArgs pe )
		{
			base.OnPaint (pe);
			Pen pen = new Pen( this._LineColour, this._LineThickness );
			pen.DashStyle = this._LineStyle;
			Graphics gfx = Graphics.FromHwnd( this.Handle );
			// The end y is Height minus 5: with Height 10 the line is flat at y 5, and with Height
			// 20 it slopes from y 5 to y 15.
			gfx.DrawLine( pen, 0, 5, Width, Height - 5 );
			gfx.Dispose();
		}
	}
}
