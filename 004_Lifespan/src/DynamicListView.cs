using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Lifespan
{
	public class DynamicListView : ListView
	{
		/// <summary>
		/// Identifies one hosted control by column then row, matching the key order of the nested
		/// dictionary.
		/// </summary>
		public struct ForRemoval
		{
			public int ColumnIndex;
			public int RowIndex;

			public ForRemoval(int columnIndex, int rowIndex)
			{
				ColumnIndex = columnIndex;
				RowIndex = rowIndex;
			}
		}

		private const int WM_PAINT = 0x000F;

		bool globalChecked;
		private bool showColumnCheckBox = true;
		/// <summary>
		/// Keyed by column, then by row; a cell holds at most one hosted control.
		/// </summary>
		Dictionary<int, Dictionary<int, EmbeddedControl>> embeddedControls = new Dictionary<int, Dictionary<int, EmbeddedControl>>();
		private Size processingOffset = Size.Empty;
		List<int> paintBackground = new List<int>();

		/// <summary>
		/// Gets or sets the colummn index to paint a background on
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("Controls which column to paint a backgrond on"),
		  Browsable(true)]
		public List<int> PaintBackground
		{
			get { return paintBackground; }
			set { paintBackground = value; }
		}
		
		/// <summary>
		/// This class is a collection of ListViewItems that are selected for the virtual mode list
		/// </summary>
		public sealed class VirtualModeSelectedListViewItemCollection
		{
			private ArrayList SelectedCollection = new ArrayList();

			public VirtualModeSelectedListViewItemCollection(){}

			internal void Add(ListViewItem item)
			{
				SelectedCollection.Add(item);
			}

			public int Count
			{
				get {return SelectedCollection.Count;}
			}

			public ListViewItem this[int index]
			{
				get 
				{
					if(index >= SelectedCollection.Count)
					{
						throw new Exception("Selected index is out of range");
					}

					return (ListViewItem)SelectedCollection[index];
				}
			}

		}
		
		/// <summary>
		/// Get a ListViewItem collection of the currently checked items for a VIRTUAL MODE list ONLY!!
		/// </summary>
		[Browsable(false)]
		public VirtualModeSelectedListViewItemCollection VirtualModeCheckedItems
		{
			get
			{
				VirtualModeSelectedListViewItemCollection c = new VirtualModeSelectedListViewItemCollection();

				// This touches every row, so in virtual mode it requests each item from the data
				// source; cost grows with VirtualListSize.
				for(int i=0; i< this.Items.Count; i++)
				{
					if(this.Items[i].Checked)
					{
						c.Add(this.Items[i]);
					}
				}
				
				return c;
			}
		}
    
		/// <summary>
		/// Get a ListViewItem collection of the currently Selected items for a VIRTUAL MODE list ONLY!!
		/// </summary>
		[Browsable(false)]
		public VirtualModeSelectedListViewItemCollection VirtualModeSelectedItems
		{
			get
			{
				VirtualModeSelectedListViewItemCollection c = new VirtualModeSelectedListViewItemCollection();

				for(int i=0; i< this.Items.Count; i++)
				{
					if(this.Items[i].Selected)
					{
						c.Add(this.Items[i]);
						// In single-select mode the scan stops at the first selected row, which
						// keeps it from walking the whole virtual list.
						if(!this.MultiSelect)
						{
							break;
						}
					}
				}
				
				return c;
			}
		}

		/// <summary>
		/// Whether or not to show the header checkbox, only draws on the first column
		/// </summary>
		[Category("Appearance"), Description("Display checkbox on column header for multi-selects"), Browsable(true)]
		public bool ShowColumnCheckBox
		{
			get
			{
				return showColumnCheckBox;
			}
			set
			{
				showColumnCheckBox = value;
			}
		}

		public DynamicListView()
		{
			OwnerDraw = true;
			DoubleBuffered = true;
		}

		public void RemoveAllEmbeddedControls()
		{
			List<ForRemoval> removalList = new List<ForRemoval>();
			foreach (KeyValuePair<int, Dictionary<int, EmbeddedControl>> kvpCol in embeddedControls)
			{
				foreach (KeyValuePair<int, EmbeddedControl> kvpRow in kvpCol.Value)
				{
					removalList.Add(new ForRemoval(kvpCol.Key, kvpRow.Key));
				}
			}
			RemoveEmbeddedControl(removalList);
		}

		public void RemoveEmbeddedControl(List<ForRemoval> removalList)
		{
			EmbeddedControl ec;
			foreach (ForRemoval forRemoval in removalList)
			{
				if (embeddedControls.ContainsKey(forRemoval.ColumnIndex) &&
					embeddedControls[forRemoval.ColumnIndex].ContainsKey(forRemoval.RowIndex))
				{
					ec = embeddedControls[forRemoval.ColumnIndex][forRemoval.RowIndex];
					// Removing the control detaches it from the list but does not dispose it; the
					// caller still owns it.
					this.Controls.Remove(ec.TheControl);
					ec.TheControl = null;
					embeddedControls[forRemoval.ColumnIndex].Remove(forRemoval.RowIndex);
					// Empty column dictionaries are dropped so that Count on the outer dictionary
					// tells whether any control is hosted.
					if (embeddedControls[forRemoval.ColumnIndex].Values.Count == 0)
					{
						embeddedControls.Remove(forRemoval.ColumnIndex);
					}
				}
			}
		}

		/// <summary>
		/// Checks to see if a control exist at the specified column and row
		/// </summary>
		/// <param name="column">The column to check at</param>
		/// <param name="row">The row to check at</param>
		/// <returns>True if any embedded control exists at the specified position, false otherwise</returns>
		public bool ControlExists(int column, int row)
		{
			bool exists = false;
			if (embeddedControls.ContainsKey(column) && embeddedControls[column].ContainsKey(row)) exists = true;
			return exists;
		}

		/// <summary>
		/// Sets the check state of all items in the listview
		/// </summary>
		/// <param name="Checked"></param>
		[Browsable(false)]
		public void ChangeCheckStatus(bool Checked)
		{
			Cursor.Current = Cursors.WaitCursor;
			globalChecked = Checked;
			for (int i = 0; i < Items.Count; i++)
			{
				// Only rows whose state actually changes raise ItemChecked, so calling this twice
				// with the same value raises no events the second time.
				if (Items[i].Checked != Checked)
				{
					Items[i].Checked = Checked;
					ItemCheckedEventArgs arg = new ItemCheckedEventArgs(Items[i]);
					OnItemChecked(arg);
				}
			}
			Refresh();
			Cursor.Current = Cursors.Default;
		}

		/// <summary>
		/// Adds any control to the listview
		/// </summary>
		/// <param name="c">The control to add</param>
		/// <param name="col">The column of the listview to display in</param>
		/// <param name="row">The row of the listview to display in</param>
		/// <param name="dock">The dock style; if set to Fill, the control will be sized to the cell it is contained in</param>
		/// <example>:
		///	ProgressBar pb = new ProgressBar();
		///	pb.Style = ProgressBarStyle.Marquee;
		///	listView1.AddEmbeddedControl(pb, 2, 2, DockStyle.Fill);
		/// </example>
		public void AddEmbeddedControl(Control c, int col, int row, DockStyle dock)
		{
			if (c == null)
			{
				throw new ArgumentNullException("Control cannot be null");
			}
			// Negative indexes are not rejected here; they fail later when the cell is placed
			// during painting.
			if (col >= Columns.Count || row >= Items.Count)
			{
				throw new ArgumentOutOfRangeException("Some columns and items must exist");
			}

			// A second control for an occupied cell is silently ignored and never added to
			// Controls.
			if (!ControlExists(col, row))
			{
				// The control stays hidden until the next paint pass positions it inside its cell.
				c.Visible = false;

				EmbeddedControl ec = new EmbeddedControl();
				ec.TheControl = c;
				ec.Column = col;
				ec.Row = row;
				ec.Dock = dock;

				if (embeddedControls.ContainsKey(col))
				{
					embeddedControls[col].Add(row, ec);
				}
				else
				{
					Dictionary<int, EmbeddedControl> dictInner = new Dictionary<int, EmbeddedControl>();
					dictInner.Add(row, ec);
					embeddedControls.Add(col, dictInner);
				}

				Controls.Add(c);
				Invalidate();
			}
		}

		/// <summary>
		/// Gets a rectangle of the bounds of an item's particular subitem.
		/// </summary>
		/// <param name="item">The parent item</param>
		/// <param name="subItem">The specific subItem</param>
		/// <returns>Returns a rectangle of a subitem in the current listview</returns>
		public Rectangle GetSubItemBounds(ListViewItem item, int subItem)
		{
			if (item == null)
			{
				throw new ArgumentNullException("Item cannot be null");
			}

			Rectangle subItemRect = Rectangle.Empty;

			int[] order = GetColumnOrder();
			// GetColumnOrder always returns an array, so this branch never runs; with no columns
			// the array is empty and the range check below throws instead.
			if (order == null)
			{
				return subItemRect;
			}
			if (subItem >= order.Length)
			{
				throw new IndexOutOfRangeException("SubItem " + subItem + " out of range");
			}
			Rectangle lviBounds = item.GetBounds(ItemBoundsPortion.Entire);
			int subItemX = lviBounds.Left;

			ColumnHeader col;
			int i;
			for (i = 0; i < order.Length; i++)
			{
				// Column widths are summed in display order, so a reordered header still yields
				// the cell's on-screen left edge.
				col = Columns[order[i]];
				if (col.Index == subItem)
				{
					break;
				}
				subItemX += col.Width;
			}

			subItemRect = new Rectangle(subItemX, lviBounds.Top, Columns[order[i]].Width, lviBounds.Height);

			return subItemRect;
		}

		/// <summary>
		/// Gets the order of the columns in a listview.
		/// </summary>
		/// <returns>Returns integer array of the order of the columns</returns>
		private int[] GetColumnOrder()
		{
			int[] order = new int[Columns.Count];
			for (int i = 0; i < Columns.Count; i++)
			{
				// DisplayIndex maps to the column index, so order lists columns as they appear on
				// screen from left to right.
				order[Columns[i].DisplayIndex] = i;
			}

			return order;
		}

		/// <summary>
		/// Intercepts the WndProc for the listview
		/// </summary>
		/// <param name="msg"></param>
		protected override void WndProc(ref Message msg)
		{
			try
			{
				if (msg.Msg == 0x115 || msg.Msg == 0x114)
				{
					Refresh();
				}

				switch (msg.Msg)
				{
					case WM_PAINT:

						if (View == View.Details)
						{
							if (VirtualMode && VirtualListSize == 0)
							{
								// An empty virtual list has no rows to anchor to, so every hosted
								// control is dropped rather than positioned.
								RemoveAllEmbeddedControls();
							}
							else if (embeddedControls.Count > 0)
							{
								// Out-of-view or unplaceable cells are collected here and removed
								// after both loops finish, because removing from the dictionaries
								// while enumerating them would invalidate the enumerators.
								List<ForRemoval> removalList = new List<ForRemoval>();
								foreach (KeyValuePair<int, Dictionary<int, EmbeddedControl>> kvpCol in embeddedControls)
								{
									foreach (KeyValuePair<int, EmbeddedControl> kvpRow in kvpCol.Value)
									{
										try
										{
											Rectangle cellRectangle = GetSubItemBounds(Items[kvpRow.Value.Row], kvpRow.Value.Column);
											// With a visible header, a cell whose top sits within
											// one font height of the client top is treated as
											// hidden under the header and its control is removed,
											// not just hidden.
											if (HeaderStyle != System.Windows.Forms.ColumnHeaderStyle.None &&
												cellRectangle.Top < Font.Height)
											{
												//cell is above the visible listview area
												kvpRow.Value.TheControl.Visible = false;
												// Once removed, a control for a row that scrolls
												// back into view is not recreated here; the caller
												// has to add it again with AddEmbeddedControl.
												removalList.Add(new ForRemoval(kvpRow.Value.Column, kvpRow.Value.Row));
												continue;
											}

											if (cellRectangle.Top > ClientRectangle.Height)
											{
												//cell is below the visible listview area
												kvpRow.Value.TheControl.Visible = false;
												removalList.Add(new ForRemoval(kvpRow.Value.Column, kvpRow.Value.Row));
												continue;
											}

											kvpRow.Value.TheControl.Visible = true;
											// The cell rectangle is cut to the control's own size
											// along the docked edge; Fill keeps the whole cell and
											// None keeps the cell's top-left corner with the
											// control's size.
											switch (kvpRow.Value.Dock)
											{
												case DockStyle.Top:
													cellRectangle.Height = kvpRow.Value.TheControl.Height;
													break;
												case DockStyle.Left:
													cellRectangle.Width = kvpRow.Value.TheControl.Width;
													break;
												case DockStyle.Bottom:
													cellRectangle.Offset(0, cellRectangle.Height - kvpRow.Value.TheControl.Height);
													cellRectangle.Height = kvpRow.Value.TheControl.Height;
													break;
												case DockStyle.Right:
													cellRectangle.Offset(cellRectangle.Width - kvpRow.Value.TheControl.Width, 0);
													cellRectangle.Width = kvpRow.Value.TheControl.Width;
													break;
												case DockStyle.None:
													cellRectangle.Size = kvpRow.Value.TheControl.Size;
													break;
												case DockStyle.Fill:
													//do nothing
													break;
											}

											// The inset is computed once per control lifetime from
											// the screen DPI: -2 pixels at 96 DPI, so at 144 DPI
											// it is -3 each way, shrinking the cell by 6 pixels in
											// width and height.
											if (processingOffset.IsEmpty)
											{
												using (Graphics g = CreateGraphics())
												{
													// The cast truncates toward zero, so at 120 DPI -2.5
													// becomes -2.
													processingOffset = new Size((int)(-2.0f * g.DpiX / 96.0f), (int)(-2.0f * g.DpiY / 96.0f));
												}
											}

											cellRectangle.Inflate(processingOffset);
											kvpRow.Value.TheControl.Bounds = cellRectangle;
										}
										catch (ArgumentOutOfRangeException)
										{
											//when GetSubItemBounds is called during refresh but before the ListView is populated
											//the column order is out of sync and an exception is thrown
											removalList.Add(new ForRemoval(kvpRow.Value.Column, kvpRow.Value.Row));
										}
										catch (IndexOutOfRangeException)
										{
											//the hosting column no longer exists
											removalList.Add(new ForRemoval(kvpRow.Value.Column, kvpRow.Value.Row));
										}
									}
								}
								RemoveEmbeddedControl(removalList);
							}
						}
						break;
				}

				base.WndProc(ref msg);
			}
			catch (InvalidOperationException ex)
			{
				// Only this exact "collection was modified" failure from mscorlib in virtual mode
				// is swallowed, and the message is then not passed to the base handler; any other
				// InvalidOperationException is also swallowed without being rethrown.
				if (VirtualMode && ex.Message == "Collection was modified; enumeration operation may not execute." && ex.Source == "mscorlib")
				{
					return;
				}
			}
		}

		/// <summary>
		/// When clicking on the checkbox will cause the mouse to trigger twice since its not routed through our WndProc, 
		/// this means that for every 1 click on the checkbox it will be checked and unchecked again. Currently this is 
		/// the only method to do this that is complete.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnClick(EventArgs e)
		{
			Point cPos = PointToClient(Cursor.Position);
			// The 2 to 16 pixel band is taken as the checkbox area of the first column, matching
			// where the checkbox is drawn; clicks elsewhere only reach the base handler.
			if (CheckBoxes && VirtualMode && cPos.X > 2 && cPos.X < 16)
			{
				ListViewItem i = GetItemAt(cPos.X, cPos.Y);
				if (i != null)
				{
					i.Checked = !i.Checked;
					// In virtual mode the list does not repaint a row on its own after Checked
					// changes, so the row is redrawn and ItemChecked raised by hand.
					this.RedrawItems(i.Index, i.Index, true);

					ItemCheckedEventArgs arg = new ItemCheckedEventArgs(Items[i.Index]);
					OnItemChecked(arg);
				}
			}

			base.OnClick(e);
		}

		/// <summary>
		/// This method is being used to make virtual mode listviews work with checkboxes
		/// </summary>
		/// <param name="e"></param>
		protected override void OnDrawItem(DrawListViewItemEventArgs e)
		{
			if (CheckBoxes && View == View.Details && VirtualMode)
			{
				if ((e.State & ListViewItemStates.Selected) != 0 && HideSelection)
				{
					e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds);
					e.DrawFocusRectangle();
				}
			}
			else
			{
				e.DrawDefault = true;
			}
		}

		/// <summary>
		/// This method is being used to make virtual mode listviews work with checkboxes, the check box is drawn in the first column
		/// </summary>
		/// <param name="e"></param>
		protected override void OnDrawSubItem(DrawListViewSubItemEventArgs e)
		{
			if (CheckBoxes && View == View.Details && VirtualMode && e.ColumnIndex == 0)
			{
				//chop off text that won't fit
				String text = e.Item.Text;
				bool remove = false;
				do
				{
					// The 20 pixels reserve room for the checkbox drawn at the left of the cell;
					// characters are dropped one at a time from the end until the text fits or is
					// empty.
					remove = e.Graphics.MeasureString(text, e.Item.Font).Width + 20 > e.Bounds.Width;
					// An empty string ends the loop even if the reserved 20 pixels alone exceed
					// the cell width, so it cannot loop forever.
					if (text.Length == 0)
					{
						remove = false;
					}
					else if (remove)
					{
						text = text.Remove(text.Length - 1, 1);
					}
				} while (remove);


				// The selection background is only painted here when HideSelection is off; with
				// HideSelection on, OnDrawItem fills the whole row instead.
				if ((e.ItemState & ListViewItemStates.Selected) != 0 && !HideSelection && e.Item.Selected)
				{
					if (e.Item.Selected && Focused)
						e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds);
					else
						e.Graphics.FillRectangle(SystemBrushes.ButtonFace, e.Bounds);
				}

				if (e.Item.Selected && Focused)
				{
					if (HideSelection)
						e.Graphics.DrawString(text, e.Item.Font, new SolidBrush(e.Item.BackColor), e.Bounds.X + 20, e.Bounds.Y + 1);
					else
						e.Graphics.DrawString(text, e.Item.Font, SystemBrushes.HighlightText, e.Bounds.X + 20, e.Bounds.Y + 1);
				}
				else
				{
					// Unselected text uses grid-fitted single-bit rendering, which changes the
					// Graphics for the rest of this draw call.
					e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit;
					e.Graphics.DrawString(text, e.Item.Font, new SolidBrush(e.Item.ForeColor), e.Bounds.X + 20, e.Bounds.Y + 1);
				}


				if (e.Item.Checked)
				{
					ControlPaint.DrawCheckBox(e.Graphics, e.Bounds.X, e.Bounds.Y, 20, 15, ButtonState.Checked);
				}
				else
				{
					ControlPaint.DrawCheckBox(e.Graphics, e.Bounds.X, e.Bounds.Y, 20, 15, ButtonState.Normal);
				}

			}
			else if (View == View.Details && VirtualMode && PaintBackground.Contains(e.ColumnIndex))
			{
				// Listed background columns with empty text are left undrawn, so only the
				// background painted by the list remains.
				if (e.SubItem.Text != null && !String.IsNullOrEmpty(e.SubItem.Text))
				{
					e.DrawDefault = true;
				}
			}
			else
			{
				e.DrawDefault = true;
			}
		}

		/// <summary>
		/// Draws a checkbox on the header of the first column when the header checkbox is shown
		/// </summary>
		/// <param name="e"></param>
		protected override void OnDrawColumnHeader(DrawListViewColumnHeaderEventArgs e)
		{
			if (e.ColumnIndex != 0 || !showColumnCheckBox)
			{
				e.DrawDefault = true;
			}
			else
			{
				e.DrawDefault = false;
				e.DrawBackground();

				RectangleF r = RectangleF.Empty;
				// The five leading spaces push the header text to the right of the 20-pixel
				// checkbox drawn at the header's left edge.
				SizeF strSize = e.Graphics.MeasureString("     " + e.Header.Text, Font);
				switch (e.Header.TextAlign)
				{
					case HorizontalAlignment.Left:
						r = new RectangleF(4 + e.Bounds.Left, (e.Bounds.Height - strSize.Height) / 2, strSize.Width, strSize.Height);
						break;
					case HorizontalAlignment.Center:
						r = new RectangleF((e.Bounds.Width - strSize.Width) / 2 + e.Bounds.Left, (e.Bounds.Height - strSize.Height) / 2, strSize.Width, strSize.Height);
						break;
					case HorizontalAlignment.Right:
						// This reduces to the header's left plus the text width, so right-aligned
						// text starts one text width in from the left edge.
						r = new RectangleF(e.Bounds.Width - (e.Bounds.Width - strSize.Width) + e.Bounds.Left, (e.Bounds.Height - strSize.Height) / 2, strSize.Width, strSize.Height);
						break;
				}

				e.Graphics.DrawString("     " + e.Header.Text, Font, Brushes.Black, r);
				// The header box reflects only the last value given to ChangeCheckStatus, not
				// whether every row is actually checked.
				ControlPaint.DrawCheckBox(e.Graphics, e.Bounds.X, e.Bounds.Y + 1, 20, 15, (globalChecked == true ? ButtonState.Checked : ButtonState.Normal));
			}

			base.OnDrawColumnHeader(e);
		}

		/// <summary>
		/// When clicking the checkbox in the header of a listview column this method will capture that click and select all items 
		/// </summary>
		/// <param name="e"></param>
		protected override void OnColumnClick(ColumnClickEventArgs e)
		{
			//if the feature is disabled execute event as usual
			if (!showColumnCheckBox)
			{
				base.OnColumnClick(e);
				return;
			}

			Point cPos = PointToClient(Cursor.Position);
			if (cPos.X > 2 && cPos.X < 16)
			{
				// Toggling goes through ChangeCheckStatus so the header state and every row change
				// together, each changed row raising ItemChecked.
				ChangeCheckStatus(!globalChecked);
			}

			base.OnColumnClick(e);
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			if (VirtualMode)
			{
				Point cPos = PointToClient(Cursor.Position);
				ListViewItem i = GetItemAt(cPos.X, cPos.Y);
				if (i != null)
				{
					ItemCheckedEventArgs arg = new ItemCheckedEventArgs(Items[i.Index]);
					OnItemChecked(arg);
				}
			}

			base.OnDoubleClick(e);
		}

		private System.ComponentModel.IContainer components;
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
		}

		private struct EmbeddedControl
		{
			public Control TheControl;
			public int Column;
			public int Row;
			public DockStyle Dock;
		}

		[DefaultValue(View.LargeIcon)]
		public new View View
		{
			set
			{
				foreach (KeyValuePair<int, Dictionary<int, EmbeddedControl>> kvpCol in embeddedControls)
				{
					foreach(KeyValuePair<int, EmbeddedControl> kvpRow in kvpCol.Value)
					{
						// Hosted controls are only placed in Details view, so switching away hides
						// them all and switching back shows them until the next paint repositions
						// them.
						kvpRow.Value.TheControl.Visible = (value == View.Details);
                    }
				}
                base.View = value;
			}
			get { return base.View; }
		}
	}
}
