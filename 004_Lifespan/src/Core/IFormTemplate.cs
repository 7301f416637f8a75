/*
 * Internal contract for Windows Forms screens: load data by an integer code, validate and save it,
 * push state onto the form, and handle the form's lifecycle and help events and batch updates from
 * an address list.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Lifespan.Core
{
	internal interface IFormTemplate
	{
		void LoadFormData(int codeIn);

		void SaveFormData();

		bool ValidateFormData();

		void SetStateToForm();

		void Form_Closing(object sender, FormClosingEventArgs e);

		void Form_Load(object sender, EventArgs e);

		void Form_Shown(object sender, EventArgs e);

		void Form_HelpButtonClicked(object sender, CancelEventArgs e);

		void Form_HelpRequested(object sender, HelpEventArgs hlpevent);

		void BatchUpdateFromAddressList();
	}
}
