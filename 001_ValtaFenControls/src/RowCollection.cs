/*
 * Keeps an ordered list of Row objects behind the non-generic IList interface and raises OnChange
 * after Add, Insert, Remove, RemoveAt and Clear. Object-typed members cast their argument to Row,
 * so a non-Row value throws InvalidCastException.
 */
using System;
using System.Collections.Generic;
namespace ValtaFen.Controls
{
	public class RowCollection : System.Collections.IList
	{
		public event EventHandler OnChange;

		protected List<Row> RowList;
		/// <summary>
		/// The sender is always null, so handlers cannot tell from it which collection changed.
		/// </summary>
		protected void Changed()
		{
			if (OnChange != null) OnChange(null, new EventArgs());
		}
		public bool IsReadOnly { get { return false; } }
		public RowCollection()
		{
			RowList = new List<Row>();
		}

		/// <summary>
		/// Replacing a row through this indexer or the IList one does not raise OnChange.
		/// </summary>
		public Row this[int index]
		{
			get { return RowList[index]; }
			set { RowList[index] = value; }
		}

		object System.Collections.IList.this[int index]
		{
			get
			{
				return RowList[index];
			}
			set
			{
				RowList[index]=(Row)value;
			}
		}

		/// <summary>
		/// Returns the new row's index, the last one: with three rows already held it returns 3.
		/// </summary>
		public int Add(Row value) { RowList.Add(value); Changed(); return RowList.Count - 1; }
		int System.Collections.IList.Add(object value) { RowList.Add((Row)value); Changed(); return RowList.Count - 1; }

		public bool Contains(Row value) { return RowList.Contains(value); }
		public bool Contains(object value) { return Contains((Row)value); }
		public void Clear() { RowList.Clear(); Changed(); }
		public int IndexOf(Row value) { return RowList.IndexOf(value); }
		public int IndexOf(object value) { return IndexOf((Row)value); }
		public void Insert(int i, Row value) { RowList.Insert(i, value); Changed(); }
		public void Insert(int i, object value) { Insert(i, (Row)value); }
		public void Remove(Row value) { RowList.Remove(value); Changed(); }
		public void Remove(object value) { Remove((Row)value); Changed(); }
		public void RemoveAt(int index) { RowList.RemoveAt(index); Changed(); }
		public bool IsFixedSize { get { return false; } }

		/// <summary>
		/// The cast needs a Row[] array; any other array type throws InvalidCastException.
		/// </summary>
		public void CopyTo(Array array, int arrayIndex) { RowList.CopyTo((Row[])array, arrayIndex); }

		public int Count { get { return RowList.Count; } }

		public bool IsSynchronized { get { return true; } }

		public object SyncRoot { get { return null; } }

		public System.Collections.IEnumerator GetEnumerator() { return RowList.GetEnumerator(); }
	}
}
