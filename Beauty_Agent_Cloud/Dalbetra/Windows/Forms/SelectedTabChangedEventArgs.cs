/*
 * Carries the newly selected tab button to event handlers in a readonly field that only the
 * constructor sets.
 */
namespace Dalbetra.Windows.Forms
{
	using System;

	/// <summary>
    /// 選択されたTab変更時イベントデータ
	/// </summary>
	public class SelectedTabChangedEventArgs : EventArgs
	{
		/// <summary>
        /// 新たに選択されたタブへの参照を返します
		/// </summary>
		public readonly TabStripButton SelectedTab; 
		public SelectedTabChangedEventArgs( TabStripButton tab )
		{
			// The tab is stored without a null check, so handlers may receive a null SelectedTab.
			SelectedTab = tab;
		}
	}
}
