using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Collections;
namespace Lifespan.Custom_Controls
{
	/// <summary>
	/// DynamicTabControl lets you show and hide TabPages on a TabControl
	/// </summary>
	public class DynamicTabControl : System.Windows.Forms.TabControl
	{
		#region Attributes
		/// <summary>
		/// Holds every page with its visibility flag in original order; ShowOrHide rebuilds
		/// TabPages from this list, which is how a hidden page comes back in the same place.
		/// </summary>
		internal ArrayList TabCollection = new ArrayList();
		#endregion
		#region Private Class TabPageStore
		internal class TabPageStore
		{
			public TabPage store;
			public bool Visible;
			public TabPageStore(TabPage tmp,bool Visible){
				store = tmp ;
				this.Visible = Visible;
			}
		}
		#endregion
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		#region Constructors
		public DynamicTabControl(){
		}
		#endregion

		#region Overrides
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing ){
			if( disposing ){
				if (components != null){
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent(){
			this.components = new System.ComponentModel.Container();
		}
		/// <summary>
		/// Records the pages present when the control is created, all marked visible; pages added
		/// to TabPages later are not in TabCollection, so the next ShowOrHide leaves them out.
		/// </summary>
		protected override void OnCreateControl(){
			for(int i =0; i < this.TabCount; i++){
				this.TabCollection.Add(new TabPageStore(this.TabPages[i],true));
			}
			base.OnCreateControl ();
		}
		#endregion

		#region Public Functions
		/// <summary>
		/// Show or Hide a Single tab.
		/// </summary>
		/// <param name="Tabname">Tabpage that must hide or display</param>
		/// <param name="Visible">Whether the tab page is shown</param>
		public void ShowOrHide(TabPage Tabname,bool Visible){
			int i;
			TabPageStore tmp;
			for(i = 0; i < this.TabCollection.Count; i++){
				tmp = (TabPageStore) this.TabCollection[i];
				// Pages are matched by Name, so every stored page with that name is shown or
				// hidden together.
				if(tmp.store.Name == Tabname.Name && tmp.Visible == Visible){
					return; // if the item allready hidden or showed, skipp the item
				}
			}
			this.SuspendLayout();
			
			int newTabSel = 0;
			TabPage oldTabSel = this.SelectedTab;
			int oldNumTabs = this.TabPages.Count;
			
			// Clearing and re-adding in stored order keeps positions stable; the SuspendLayout
			// above avoids a layout pass per Add.
			this.TabPages.Clear();
			for(int x = 0; x < this.TabCollection.Count; x++){
				TabPageStore item = (TabPageStore) this.TabCollection[x];
				if(item.store.Name == Tabname.Name){
					item.Visible = Visible; 
				}
			
				if(item.Visible){
					if(oldTabSel == item.store){
						// Count before the Add is the index this page receives, e.g. 2 when two
						// visible pages precede it.
						newTabSel = this.TabPages.Count; // New index of the selected Tab
					}
					this.TabPages.Add(item.store);
				}
			}
		
			if(newTabSel > 0){
				if(oldNumTabs > this.TabPages.Count ){
					this.SelectedIndex = newTabSel;
				}else{
					this.SelectedIndex = newTabSel;
				}
			}

			this.ResumeLayout();
		}  
		#endregion
	}
}
