using System;
using System.Collections.Generic;
namespace ValtaFen.Controls
{
	/// <summary>
	/// Holds one row's cell values as text and raises OnChange only when the whole array is
	/// replaced through StringData.
	/// </summary>
	public class Row
	{
		public event EventHandler OnChange;

		/// <summary>
		/// Internal storage of value
		/// </summary>
		string[] Data;
		/// <summary>
		/// Calls this row's change event
		/// </summary>
		void Changed()
		{
			// The sender is always null, so handlers cannot tell which row changed.
			if (OnChange != null) OnChange(null, new EventArgs());
		}
		/// <summary>
		/// Populates row with any items by converting them via <see cref="object.ToString()"/>
		/// </summary>
		/// <param name="Values">Any items</param>
		public Row(System.Collections.IList Values)
		{
			Data = new string[Values.Count];
			// A null item throws here, since ToString is called on each element.
			for (int i = 0; i < Values.Count; i++) Data[i] = Values[i].ToString();
		}
		/// <summary>
		/// Creates a new, blank row
		/// </summary>
		public Row() { Data = new string[1]; }
		/// <summary>
		/// Gets/sets row's values as a list of strings
		/// </summary>
		public string[] StringData
		{
			get { return Data; }
			// Editing elements of the returned array in place changes the row without raising
			// OnChange.
			set { Data = value; Changed(); }
		}
	}
}
