/*
 * Modal dialog that lists imported rows with validation errors or warnings and lets the user
 * cancel or continue the import. The caller assigns rows, a list of DataFileRow, before showing
 * the form. When the form is shown, the handler builds one column per field of the first row and
 * one list item per flagged row, colouring each cell from the field's IsValid and HasWarnings.
 * Selecting an item shows that row's ValidationMessages below the list, and the two buttons return
 * Cancel or OK as the dialog result.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using Lifespan.Core;

namespace Lifespan.Generic_Interface
{
	public class FormLogViewer : System.Windows.Forms.Form
	{
		private System.Windows.Forms.ListView listViewLog;
		private System.Windows.Forms.TextBox textBoxMessages;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Button button1;
		private System.Windows.Forms.Button button2;
		/// <summary>
		/// Must be assigned before the form is shown; each element is cast to DataFileRow.
		/// </summary>
		public ArrayList rows;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormLogViewer));
			this.listViewLog = new System.Windows.Forms.ListView();
			this.textBoxMessages = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.button1 = new System.Windows.Forms.Button();
			this.button2 = new System.Windows.Forms.Button();
			this.SuspendLayout();
			//
			// listViewLog
			//
			this.listViewLog.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
			this.listViewLog.FullRowSelect = true;
			this.listViewLog.GridLines = true;
			this.listViewLog.Location = new System.Drawing.Point(43, 45);
			this.listViewLog.MultiSelect = false;
			this.listViewLog.Name = "listViewLog";
			this.listViewLog.Size = new System.Drawing.Size(547, 194);
			this.listViewLog.TabIndex = 1;
			this.listViewLog.UseCompatibleStateImageBehavior = false;
			this.listViewLog.View = System.Windows.Forms.View.Details;
			this.listViewLog.ItemSelectionChanged += new System.Windows.Forms.ListViewItemSelectionChangedEventHandler(this.listViewLog_ItemSelectionChanged);
			//
			// textBoxMessages
			//
			this.textBoxMessages.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
			this.textBoxMessages.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.textBoxMessages.ForeColor = System.Drawing.Color.DimGray;
			this.textBoxMessages.Location = new System.Drawing.Point(43, 274);
			this.textBoxMessages.Multiline = true;
			this.textBoxMessages.Name = "textBoxMessages";
			this.textBoxMessages.ReadOnly = true;
			this.textBoxMessages.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.textBoxMessages.Size = new System.Drawing.Size(547, 64);
			this.textBoxMessages.TabIndex = 2;
			//
			// label1
			//
			this.label1.AutoSize = true;
			this.label1.ForeColor = System.Drawing.Color.Black;
			this.label1.Location = new System.Drawing.Point(43, 255);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(253, 13);
			this.label1.TabIndex = 3;
			this.label1.Text = "Import Validation Errors/Warnings For Selected Row";
			//
			// label2
			//
			this.label2.AutoSize = true;
			this.label2.Location = new System.Drawing.Point(43, 26);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(108, 13);
			this.label2.TabIndex = 4;
			this.label2.Text = "Rows from Import File";
			//
			// button1
			//
			this.button1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button1.Location = new System.Drawing.Point(500, 348);
			this.button1.Name = "button1";
			this.button1.Size = new System.Drawing.Size(90, 36);
			this.button1.TabIndex = 5;
			this.button1.Text = "Cancel Import";
			this.button1.UseVisualStyleBackColor = true;
			this.button1.Click += new System.EventHandler(this.button1_Click);
			//
			// button2
			//
			this.button2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button2.Location = new System.Drawing.Point(384, 348);
			this.button2.Name = "button2";
			this.button2.Size = new System.Drawing.Size(110, 36);
			this.button2.TabIndex = 6;
			this.button2.Text = "Continue Import";
			this.button2.UseVisualStyleBackColor = true;
			this.button2.Click += new System.EventHandler(this.button2_Click);
			//
			// FormLogViewer
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(634, 392);
			this.Controls.Add(this.button2);
			this.Controls.Add(this.button1);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.textBoxMessages);
			this.Controls.Add(this.listViewLog);
			this.HelpButton = true;
			this.Icon = Lifespan.Properties.Resources.LifespanHousing;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(300, 421);
			this.Name = "FormLogViewer";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "View Import Validation Log";
			this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.FormLogViewer_HelpButtonClicked);
			this.Shown += new System.EventHandler(this.FormLogViewer_Load);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.FormLogViewer_HelpRequested);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

	    public FormLogViewer()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Wired to the Shown event, not Load. Column headers come only from the first row's
		/// fields, so later rows are laid out in that same field order. A field with no Schema gets
		/// an "Invalid File" header.
		/// </summary>
		private void FormLogViewer_Load(object sender, System.EventArgs e)
		{
			Cursor.Current = Cursors.WaitCursor;

			Color grayColor = Color.Gray;
			Color blackColor = Color.Black;
			Color redColor = Color.Red;

			bool firstRow = true;
			bool show;
			// Counts every row, shown or not, so each item's text is the row's 1-based position in
			// rows.
			int rowCounter = 1;

			listViewLog.Columns.Add("Line");
			listViewLog.BeginUpdate();

			foreach (DataFileRow row in rows)
			{
				ListViewItem item = new ListViewItem(rowCounter.ToString());

				item.ForeColor = Color.Gray;
                item.UseItemStyleForSubItems = false;
				rowCounter++;

				show = false;
				foreach (DataField field in row.DataFields)
				{
					if (firstRow)
					{
                        if (field.Schema == null)
                            listViewLog.Columns.Add("Invalid File");
                        else
						    listViewLog.Columns.Add(field.Schema.Name);
					}

					ListViewItem.ListViewSubItem subItem = new ListViewItem.ListViewSubItem(item, field.Data);

					// In valid rows, cells are gray, and cells with warnings are black and
					// underlined. In invalid rows, cells are red, invalid cells are black and
					// underlined, and cells with warnings are underlined.
					if (row.IsValid == true)
					{
						subItem.ForeColor = grayColor;
						if (field.HasWarnings)
						{	
							show = true;
							subItem.ForeColor = blackColor;
							subItem.Font = new Font("Arial", 8, FontStyle.Underline);
						}
					}
					//This means it is invalid
					else
					{
						show = true;
						subItem.ForeColor = redColor;
						if (field.IsValid == false)
						{
							subItem.ForeColor = blackColor;
							subItem.Font = new Font("Arial", 8, FontStyle.Underline);
						}
					    if (field.HasWarnings == true)
					    {
						    subItem.Font = new Font("Arial", 8, FontStyle.Underline);
					    }
					}

					item.SubItems.Add(subItem);
				}

				if (firstRow)
				{
					firstRow = false;
				}

				//Only show rows with errors or warnings 
				if (show)
				{
					listViewLog.Items.Add(item);					
				}
			}
	
			listViewLog.EndUpdate();
		}

		private void button1_Click(object sender, System.EventArgs e)
		{
			// Setting DialogResult closes a form opened with ShowDialog and returns Cancel to the
			// caller.
			DialogResult = DialogResult.Cancel;
		}

		private void listViewLog_ItemSelectionChanged(object sender, System.Windows.Forms.ListViewItemSelectionChangedEventArgs e)
		{
			if (e.IsSelected)
			{
                // Reverses the numbering above: item text "3" maps to rows[2]. This works only
                // while the first column holds that number unchanged.
                DataFileRow row = (DataFileRow)rows[Convert.ToInt32(e.Item.Text) - 1];
                textBoxMessages.Text = row.ValidationMessages.ToString();
			}
		}

		private void FormLogViewer_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// The title-bar help button and F1 both open this same help topic.
			Utilities.ShowHelp("FormLogViewer");
		}

		private void FormLogViewer_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
		{
			Utilities.ShowHelp("FormLogViewer");
		}

		private void button2_Click(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.OK;
		}
	}
}
