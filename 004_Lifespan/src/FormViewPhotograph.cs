/*
 * Shows an image file in a black window, scaled to fit. LoadFormData reads the file and sets the
 * picture, and closing the form disposes the bitmap shown.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// Shows one image file, scaled to the window.
    /// </summary>
    public class FormViewPhotograph : Form
    {
        private PictureBox pictureBox;

        public FormViewPhotograph()
        {
            InitializeComponent();
        }

        public void LoadFormData(string FileName)
        {
            Text = Path.GetFileName(FileName);
            try
            {
                // Read through a copy so the file is not held open while it is shown.
                using (MemoryStream ms = new MemoryStream(File.ReadAllBytes(FileName)))
                using (Image image = Image.FromStream(ms))
                {
                    // A GDI+ image made from a stream needs that stream for its whole life. The
                    // Bitmap copy lets the stream and the decoded image be disposed here.
                    pictureBox.Image = new Bitmap(image);
                }
            }
            catch (Exception ex)
            {
                // On failure the error is reported and the window stays open without an image.
                Utilities.HandleException("Unable to show the photograph \"" + FileName + "\".", ex);
            }
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            // The PictureBox does not dispose the image it shows, so the bitmap is freed here.
            if (pictureBox.Image != null) pictureBox.Image.Dispose();
            base.OnFormClosed(e);
        }

        private void InitializeComponent()
        {
            pictureBox = new PictureBox();
            pictureBox.Dock = DockStyle.Fill;
            pictureBox.SizeMode = PictureBoxSizeMode.Zoom;
            pictureBox.BackColor = Color.Black;
            ClientSize = new Size(800, 600);
            Controls.Add(pictureBox);
            StartPosition = FormStartPosition.CenterParent;
            Text = "Photograph";
        }
    }
}
