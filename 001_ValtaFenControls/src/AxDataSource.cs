/*
 * Presents a bound DataSet table, list or list source as rows a list control can draw, with
 * optional filtering, sorting, grouping and per-row heights. Without any of these, row indexes map
 * straight to source rows and every row has the caller's fixed height. Once one is needed,
 * RefreshAll builds LayoutRows in a fixed order: one entry per source row, filter, sort, insert
 * group header rows, then assign Y positions. Readers such as GetLayoutedData, GetY and
 * GetGroupIndex then use that list. The data source's change notifications and the filter and sort
 * setters trigger the rebuild, and three events report data and height changes back to the list.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Collections;
using System.ComponentModel;

namespace ValtaFen.Controls
{
    /// <summary>
    /// One drawable line of the layout, either a source row or a group header row that RefreshAll
    /// inserted.
    /// </summary>
    internal class AxRow
    {
        /// <summary>
        /// Top of the row in pixels, set by RecalcHeights as the running sum of the heights of the
        /// rows above it.
        /// </summary>
        public int YPosition;
        public int Height;
        /// <summary>
        /// Index into the data source, or -1 for a group header row, which has no source row behind
        /// it.
        /// </summary>
        public int DataSourceIndex;
        /// <summary>
        /// -1 for a source row; for a header row, the grouping level, where 0 is the column with
        /// the lowest GroupIndex.
        /// </summary>
        public int GroupIndex;
        /// <summary>
        /// RecalcHeights skips rows with this set, so they get no Y position and add nothing to the
        /// total height.
        /// </summary>
        public bool FilteredOut;
        public bool Collapsed;

        /// <summary>
        /// Text of the grouped column's value that a header row stands for; null on source rows.
        /// </summary>
        public string GroupValue;
    }

    /// <summary>
    /// One entry parsed from the sort string: a column name and whether the word DESC followed it.
    /// </summary>
    internal class SortedColumn
    {
        public string Name;
        public bool Desc;

        public SortedColumn(string name, bool desc)
        {
            Name = name;
            Desc = desc;
        }
    }


    /// <summary>
    /// A filter on one column; FilterType decides which value fields MakeFiltering reads, and the
    /// rest are ignored.
    /// </summary>
    internal class AxFilter
    {
        public string ColumnName;
        public AxFilterType FilterType;
        public string StringValue;
        /// <summary>
        /// Inclusive lower and upper bounds for a numeric filter; the two DateTime fields work the
        /// same way.
        /// </summary>
        public double NumericValue1;
        public double NumericValue2;
        public DateTime DateTimeValue1;
        public DateTime DateTimeValue2;
        public bool CheckedValue;
    }

    public class AxDataSource
    {
        /// <summary>
        /// True while LayoutRows holds a valid layout and readers must map row indexes through it;
        /// false means each row index is a source index.
        /// </summary>
        private bool layouted_fast_flag = false;
        private object data = null;
        private string datamember = "";

        /// <summary>
        /// Shared with the list control; grouping levels, AutoHeight flags and the type conversions
        /// used by filters and sorting are all read from here.
        /// </summary>
        private ColumnCollection Columns;

        private List<SortedColumn> SortedColumns;

        private List<AxRow> LayoutRows;

        /// <summary>
        /// Active filters, combined so that a row must pass every one of them; several filters may
        /// name the same column.
        /// </summary>
        private List<AxFilter> Filters;

        /// <summary>
        /// Grouped columns ordered by GroupIndex, rebuilt on each grouped refresh; it stays null
        /// until the first one.
        /// </summary>
        private List<Column> GroupedColumns;



        #region GetRowHeight
        /// <summary>
        /// Liste braucht Höhe zu einer bestimmten Zeile
        /// </summary>
        public event MeasureRowHeightHandler MeasureRowHeight;
        #endregion

        #region Rows
        /// <summary>
        /// Liste braucht Zeilenanzahl
        /// </summary>
        public event DataChangedHandler DataChanged;
        #endregion

        #region Height
        /// <summary>
        /// Liste braucht nächsten Y Wert und nächste Höhe
        /// </summary>
        public event DataHeightChangedHandler HeightChanged;
        #endregion

        /// <summary>
        /// Starts with no data source, an empty sort and no layout, so every reader falls back to
        /// direct row indexes until RefreshAll builds a layout.
        /// </summary>
        public AxDataSource(ColumnCollection columns, int cellheight)
        {
            data = null;
            sort = "";
            
            this.Columns = columns;
            wholeheight = 0;
            layouted_fast_flag = false;
            LayoutRows = new List<AxRow>();
            SortedColumns = new List<SortedColumn>();
            Filters = new List<AxFilter>();
        }

        void AddTableEventHandlers(DataTable DT)
        {
            
            DT.RowDeleted += new DataRowChangeEventHandler(DT_RowDeleted);
            DT.RowChanged += new DataRowChangeEventHandler(DT_RowChanged);
            DT.ColumnChanged += new DataColumnChangeEventHandler(DT_ColumnChanged);
            DT.TableCleared += new DataTableClearEventHandler(DT_TableCleared);
            DT.TableNewRow += new DataTableNewRowEventHandler(DT_TableNewRow);
        }

        void DT_TableNewRow(object sender, DataTableNewRowEventArgs e)
        {

        }

        void DT_TableCleared(object sender, DataTableClearEventArgs e)
        {

        }

        void DT_ColumnChanged(object sender, DataColumnChangeEventArgs e)
        {

        }

        void DT_RowChanged(object sender, DataRowChangeEventArgs e)
        {

        }

        void DT_RowDeleted(object sender, DataRowChangeEventArgs e)
        {

        }
        
        /// <summary>
        /// The number of rows in the data source
        /// </summary>
        public int Count
        {
            get
            {
                // A DataSet needs a DataMember to pick its table; without one it falls through to
                // the IListSource branch, because DataSet implements that interface.
                if ((data is DataSet) && (datamember != ""))
                {
                    return (data as DataSet).Tables[datamember].Rows.Count;
                }

                if (data is IList)
                {
                    return (data as IList).Count;
                }

                if (data is IListSource)
                {
                    return (data as IListSource).GetList().Count;
                }

                return 0;
            }
        }

        /// <summary>
        /// The number of rows in the formated layout
        /// </summary>
        public int LayoutedCount
        {
            get
            {
                // With a layout, the count includes inserted group header rows and leaves out
                // filtered rows, so it can differ from Count.
                if (layouted_fast_flag)
                {
                    return LayoutRows.Count;
                }
                else
                {
                    return Count;
                }
            }
        }

        /// <summary>
        /// retrieves the data from a data source row as object
        /// </summary>
        private object GetRowData(object rr, string ColumnName)
        {
            object Data;
            // Column lookups by name that fail on a DataRow or DataRowView give null instead of
            // throwing.
            if (rr is DataRow)
            {
                try
                {
                    Data = (rr as DataRow)[ColumnName];
                }
                catch (Exception)
                {
                    Data = null;
                }
            }
            else
            {
                if (rr is DataRowView)
                {
                    try
                    {
                        Data = (rr as DataRowView).Row[ColumnName];
                    }
                    catch (Exception)
                    {
                        Data = null;
                    }
                }
                else
                {
                    // Any other list item, such as a plain string, is shown whole by its ToString
                    // and the column name is ignored.
                    return rr.ToString();
                }
            }

            return Data;

        }
        /// <summary>
        /// retrieves the data from the formated layout row as object
        /// </summary>
        public object GetLayoutedData(int RowIndex, string ColumnName)
        {
            // With no layout, a layout index is the same as a source index.
            if (!layouted_fast_flag)
            {
                return GetData(RowIndex, ColumnName);
            }

            int RealRowIndex = -1;
            // An index outside LayoutRows is caught here and leaves -1, so it gives null just as a
            // group header row does.
            try
            {
                RealRowIndex = LayoutRows[RowIndex].DataSourceIndex;
            }
            catch (Exception)
            {
            }

            if (RealRowIndex >= 0)
            {
                return GetData(RealRowIndex, ColumnName);
            }
            else
            {
                return null;
            }
        }


        /// <summary>
        /// retrieves the data from a direct row data source row as object
        /// </summary>
        public object GetData(int RowIndex, string ColumnName)
        {
            if ((data is DataSet) && (datamember != ""))
            {
                try
                {
                    // Any failure, such as a missing table, row or column, gives null rather than
                    // an exception.
                    return (data as DataSet).Tables[datamember].Rows[RowIndex][ColumnName];
                }
                catch (Exception)
                {
                    return null;
                }
            }

            if (data is IList)
            {
                object rr;
                // A row index outside the list gives null before GetRowData is called.
                try
                {
                    rr = (data as IList)[RowIndex];
                }
                catch (Exception)
                {
                    return null;
                }

                return GetRowData(rr, ColumnName);
            }

            if (data is IListSource)
            {
                try
                {
                    object rr = (data as IListSource).GetList()[RowIndex];
                    return GetRowData(rr, ColumnName);
                }
                catch (Exception)
                {
                    // If the list source fails, the whole source's ToString is returned in place
                    // of a cell value.
                    return data.ToString();
                }
            }

            return null;
        }

        /// <summary>
        /// Runs after each change of DataSource or DataMember: it subscribes to change
        /// notifications of the underlying table, and for a DataView it takes over the view's
        /// current sort. It then fires DataChanged so the list can re-read its row count. It does
        /// not rebuild the layout itself.
        /// </summary>
        void datasourceproceed()
        {
            if (data is DataTable)
            {
                AddTableEventHandlers(data as DataTable);
            }

            if (data is DataView)
            {
                (data as DataView).ListChanged += new ListChangedEventHandler(AxDataSource_ListChanged);
                AddTableEventHandlers((data as DataView).Table);
                sort = (data as DataView).Sort;
                GetSortedColumns();
            }

            // The table is looked up by name, and its handlers are hooked only when that table
            // exists.
            if ((data is DataSet) && (datamember != "") && ((data as DataSet).Tables[datamember] != null))
            {
                AddTableEventHandlers((data as DataSet).Tables[datamember]);
            }

            if (DataChanged != null) DataChanged();
        }

        public string DataMember
        {
            get
            {
                return datamember;
            }
            set
            {
                datamember = value;

                datasourceproceed();
            }
        }

        public object DataSource
        {
            get
            {
                return data;
            }
            set
            {
                // Only a DataSet, IList, IListSource, DataView or null is accepted; anything else
                // throws before the stored source changes.
                if (value is DataSet)
                {

                }
                else if (value is IList)
                {
                }
                else if (value is IListSource)
                {
                }
                else if (value is DataView)
                {
                }
                else if (value == null)
                {
                }
                else
                {
                    throw new Exception ("Invalid datasource.");
                }
				data = value;

                datasourceproceed();
            }
        }

        int wholeheight;
        /// <summary>
        /// Without grouping, filtering or auto height, every row has the fixed height: 100 rows at
        /// 18 pixels give 1800. Otherwise the total from the last RecalcHeights is returned.
        /// </summary>
        public int GetWholeHeight(int RealRowHeight)
        {
            if ((!Grouped) && (!Filtered) && (!AutoHeight))
            {
                return Count * RealRowHeight;
            }

            return wholeheight;
        }


        /// <summary>
        /// Scans with the fixed height and ignores any layout. With a height of 18, y = 36 matches
        /// row 1, because row 0 spans only 0 to 18. A y equal to a boundary goes to the upper row,
        /// and -1 means y lies below the last row.
        /// </summary>
        public int GetRowByY(int y, int RealRowHeight)
        {
            int t = 0;

            for (int i = 0; i < Count; i++)
            {
                if ((y >= t) && (y <= t + RealRowHeight))
                {
                    return i;
                }
                t += RealRowHeight;
            }

            return -1;
        }


        /// <summary>
        /// Without a layout, row 5 at a height of 18 starts at Y 90 with height 18. With a layout,
        /// the stored position and height of that layout row are returned.
        /// </summary>
        public int GetY(int RowIndex, int RealRowHeight, out int Height)
        {
            if (!layouted_fast_flag)
            {
                Height = RealRowHeight;
                return RowIndex * RealRowHeight;
            }

            AxRow R = LayoutRows[RowIndex];

            if (R != null)
            {
                Height = R.Height;
                return R.YPosition;
            }
            else
            {
                Height = 10;
                return 15;
            }
        }

        /// <summary>
        /// Fires when a bound DataView changes. It copies the view's sort into the field, parses
        /// it, and then rebuilds the whole layout.
        /// </summary>
        private void AxDataSource_ListChanged(object sender, ListChangedEventArgs e)
        {
            if (data is DataView)
            {
                sort = (data as DataView).Sort;
            }
            GetSortedColumns();

            RefreshAll();
        }

        public int GetAbsRowId(int RowIndex)
        {
            return RowIndex;
        }

        /// <summary>
        /// Parses a sort string such as "Name DESC, Age" into SortedColumns. Characters collect
        /// into a name until a space follows a non-empty name; from then on they collect into the
        /// direction word. A comma, or the last character once it has been added, stores the entry
        /// and resets all three. That example gives Name descending and Age ascending. Only the
        /// word "desc", in any case, makes an entry descending; ASC or any other word gives
        /// ascending.
        /// </summary>
        void GetSortedColumns()
        {
            SortedColumns.Clear();

            char c;
            string tmp = "";
            string desc = "";

            bool hasdesc = false;

            for (int i = 0; i < sort.Length; i++)
            {
                c = sort[i];
                if (c == ' ')
                {
                    // A space before any name characters, such as the one after a comma, is
                    // skipped and does not switch to the direction word.
                    if (tmp.Trim() != "")
                    {
                        hasdesc = true;
                    }
                }
                else
                    if (c == ',')
                    {

                    }
                    else
                    {
                        if (hasdesc)
                        {
                            desc = desc + c;
                        }
                        else
                        {
                            tmp = tmp + c;
                        }
                    }

                if ((c == ',') || (i == sort.Length - 1))
                {
                    if (tmp.Trim() != "")
                    {
                        if ((desc.Trim() != "") && (desc.Trim().ToLower() == "desc"))
                        {
                            SortedColumns.Add(new SortedColumn(tmp.Trim(), true));
                        }
                        else
                        {
                            SortedColumns.Add(new SortedColumn(tmp.Trim(), false));
                        }
                    }

                    tmp = "";
                    desc = "";
                    hasdesc = false;
                }
            }





        }

        /// <summary>
        /// Matches the column name without regard to case and uses the first match; desc stays
        /// false when the column is not sorted.
        /// </summary>
        public bool Sorted(string ColumnName, out bool desc)
        {
            desc = false;
            foreach (SortedColumn t in SortedColumns)
            {
                if (t.Name.ToLower() == ColumnName.ToLower())
                {
                    desc = t.Desc;
                    return true;
                }
            }
            return false;
        }

        string sort;
        public string Sort
        {
            get
            {
                // A DataView keeps its own sort, so the view's value is reported rather than the
                // field.
                if (data is DataView)
                {
                    return (data as DataView).Sort;
                }

                return sort;
            }
            set
            {
                // Setting a DataView's sort makes the view sort itself, and its ListChanged
                // notification leads to RefreshAll. So the layout is not rebuilt here, and the
                // field is refreshed by that handler.
                if (data is DataView)
                {
                    (data as DataView).Sort = value;
                    GetSortedColumns();
                    return;
                }

                sort = value;
                GetSortedColumns();

                RefreshAll();
            }
        }

        /// <summary>
        /// Gives the column's position among the grouped columns as of the last grouped refresh, or
        /// -1 if it is not grouped or no grouping has run.
        /// </summary>
        public int GroupOrder(Column c)
        {
            if (GroupedColumns != null)
            {

                return GroupedColumns.IndexOf(c);
            }
            return -1;
        }

        /// <summary>
        /// Rebuilds the layout whenever sorting, filtering, grouping or auto height needs it. The
        /// steps run in a fixed order. Filtering comes first, which leaves fewer rows to sort.
        /// Sorting comes before grouping because header rows are inserted where values change, so
        /// equal values must already be next to each other. Heights come last, so they cover the
        /// final row order. HeightChanged fires in every case except a null source.
        /// </summary>
        public void RefreshAll()
        {
            if (data == null)
            {
                layouted_fast_flag = false;
                return;
            }

            if (Layouted)
            {
                layouted_fast_flag = true;

                AddLayouts();

                if (Filtered)
                {
                    MakeFiltering();
                }

                bool grouped = false;
                if (Grouped)
                {
                    grouped = true;
                    if(GroupedColumns == null)
                        GroupedColumns = new List<Column>();
                    else
                        GroupedColumns.Clear();

                    foreach (Column c in Columns)
                    {
                        if (c.GroupIndex >= 0)
                        {
                            GroupedColumns.Add(c);
                        }
                    }
                    // Sorted by GroupIndex so level 0 is the outermost group, both in RowComparer
                    // and in MakeGrouping.
                    GroupedColumns.Sort(new GroupColumnComparer());
                }


                // Grouping forces a sort even without a sort string, because RowComparer orders by
                // the grouped columns first.
                if (sort != "" || grouped)
                {
                    MakeSorting();
                }


                if (grouped)
                    MakeGrouping();

                RecalcHeights();
            }
            else
            {
                layouted_fast_flag = false;
            }

            if (HeightChanged != null) HeightChanged();
        }

        /// <summary>
        /// For a header row, returns its level and value text. For a source row the level is -1 and
        /// the value is null. Without a layout it always gives -1 and an empty string.
        /// </summary>
        public int GetGroupIndex(int RowIndex, out string GroupValue)
        {
            if (layouted_fast_flag)
            {
                AxRow R = LayoutRows[RowIndex];
                GroupValue = R.GroupValue;
                return R.GroupIndex;
            }

            GroupValue = "";
            return -1;

        }

        /// <summary>
        /// Walks the sorted rows and remembers the last value seen at each grouping level. When a
        /// row's value differs at level c, header rows for levels c and every deeper level are
        /// inserted before it. Grouped by country and city, rows (DE, Berlin) and (DE, Bonn) give
        /// headers DE and Berlin before the first row, and only Bonn before the second.
        /// </summary>
        void MakeGrouping()
        {
            if (LayoutRows.Count < 1) return;

            List<string> LastRow = new List<string>();
            for (int a = 0; a < GroupedColumns.Count; a++)
            {
                // Each level starts with a placeholder, so the first source row opens a header at
                // every level.
                LastRow.Add("~");
            }


            for (int i = 0; i < LayoutRows.Count; i++)
            {
                AxRow R = LayoutRows[i];
                for (int c = 0; c < GroupedColumns.Count; c++)
                {
                    Column Col = GroupedColumns[c];
                    string ColumnValue = GetData(R.DataSourceIndex, Col.DataField).ToString();
                    string LastColumnValue = LastRow[c];
                    if (ColumnValue != LastColumnValue)
                    {
                        for (int a = c; a < LastRow.Count; a++)
                        {
                            Column Col2 = GroupedColumns[a];
                            string ColumnValue2 = GetData(R.DataSourceIndex, Col2.DataField).ToString();
                            AxRow newRow = new AxRow();
                            newRow.DataSourceIndex = -1;
                            newRow.GroupIndex = a;
                            newRow.Height = 20;
                            newRow.Collapsed = false;
                            newRow.GroupValue = ColumnValue2;
                            // Inserting at i pushes the source row down one place; the increment
                            // moves i back onto it, so after the loop it still points at the
                            // current source row.
                            LayoutRows.Insert(i, newRow);
                            LastRow[a] = ColumnValue2;
                            i++;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Creates one layout row per source row in source order. MeasureRowHeight gives each row's
        /// height; with no handler attached, the height stays 0.
        /// </summary>
        void AddLayouts()
        {
            LayoutRows.Clear();
            int c = 0;
            for (c = 0; c < Count; c++)
            {
                AxRow R = new AxRow();
                R.DataSourceIndex = c;
                R.FilteredOut = false;
                R.GroupIndex = -1;

                int height = 0;
                if (MeasureRowHeight != null) MeasureRowHeight(c, out height);
                R.Height = height;
                R.YPosition = 0;

                LayoutRows.Add(R);
            }
        }

        public bool ColumnFiltered(string ColumnName)
        {
            foreach (AxFilter O in Filters)
            {
                if (O.ColumnName.ToLower() == ColumnName.ToLower())
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Each AddFilter overload appends a new filter without replacing one on the same column,
        /// then rebuilds the layout at once.
        /// </summary>
        public void AddFilter(string ColumnName, string Value)
        {
            AxFilter O = new AxFilter();
            O.ColumnName = ColumnName;
            O.FilterType = AxFilterType.Text;
            O.StringValue = Value;
            Filters.Add(O);

            RefreshAll();
        }

        public void AddFilter(string ColumnName, double Value1, double Value2)
        {
            AxFilter O = new AxFilter();
            O.ColumnName = ColumnName;
            O.FilterType = AxFilterType.Numeric;
            O.NumericValue1 = Value1;
            O.NumericValue2 = Value2;
            Filters.Add(O);

            RefreshAll();
        }

        public void AddFilter(string ColumnName, DateTime Value1, DateTime Value2)
        {
            AxFilter O = new AxFilter();
            O.ColumnName = ColumnName;
            O.FilterType = AxFilterType.DateTime;
            O.DateTimeValue1 = Value1;
            O.DateTimeValue2 = Value2;
            Filters.Add(O);

            RefreshAll();
        }

        public void AddFilter(string ColumnName, bool Value)
        {
            AxFilter O = new AxFilter();
            O.ColumnName = ColumnName;
            O.FilterType = AxFilterType.Boolean;
            O.CheckedValue = Value;
            Filters.Add(O);

            RefreshAll();
        }

        /// <summary>
        /// Removes every filter on the column, ignoring case. The index advances only when nothing
        /// was removed, because a removal shifts the next filter into the current slot. The layout
        /// is rebuilt even if no filter matched.
        /// </summary>
        public void DeleteFilterByColumnName(string ColumnName)
        {

            int i = 0;
            while (i < Filters.Count)
            {
                AxFilter O = Filters[i];
                if (O.ColumnName.ToLower() == ColumnName.ToLower())
                {
                    Filters.Remove(O);
                }
                else
                {
                    i++;
                }


            }
            RefreshAll();
        }

        /// <summary>
        /// Changes the text of the first filter on the column, whatever its type, and fires
        /// DataChanged as well. If none exists, a new text filter is added, which only rebuilds the
        /// layout.
        /// </summary>
        public void SetFilterByColumnName(string ColumnName, string Value)
        {
            for (int i = 0; i < Filters.Count; i++)
            {
                AxFilter O = Filters[i];
                if (O.ColumnName.ToLower() == ColumnName.ToLower())
                {
                    O.StringValue = Value;
                    RefreshAll();
                    if (DataChanged != null) DataChanged();
                    return;
                }

            }

            AddFilter(ColumnName, Value);
        }


        /// <summary>
        /// Removes from LayoutRows each row that fails any filter; the index advances only when the
        /// row is kept. A filter whose column name is not in the column collection is skipped.
        /// </summary>
        void MakeFiltering()
        {
            int i = 0;
            bool filtered = false;


            while (i < LayoutRows.Count)
            {
                AxRow R = LayoutRows[i];
                filtered = false;

                foreach (AxFilter O in Filters)
                {
                    Column Col = Columns.ColumnByName(O.ColumnName);
                    if (Col != null)
                    {
                        object Value = GetData(R.DataSourceIndex, O.ColumnName);

                        if (O.FilterType == AxFilterType.Text)
                        {

                            string vv = Col.ToString(Value);
                            // Text filters keep a row whose displayed value contains the filter
                            // text anywhere, ignoring case under the current culture, so "ber"
                            // keeps "Berlin".
                            if (vv.IndexOf(O.StringValue, StringComparison.CurrentCultureIgnoreCase) < 0)
                            {
                                filtered = true;
                                LayoutRows.Remove(R);
                                break;
                            }
                        }

                        if (O.FilterType == AxFilterType.Boolean)
                        {
                            bool vv = Col.ToBoolean(Value);
                            if (vv != O.CheckedValue)
                            {
                                filtered = true;
                                LayoutRows.Remove(R);
                                break;
                            }
                        }

                        if (O.FilterType == AxFilterType.DateTime)
                        {
                            DateTime vv = Col.ToDateTime(Value);
                            // Range bounds are inclusive: with bounds from 5 to 10, a value of 5
                            // or 10 is kept and 11 is removed. The numeric test below works the
                            // same way.
                            if ((vv > O.DateTimeValue2) || (vv < O.DateTimeValue1))
                            {
                                filtered = true;
                                LayoutRows.Remove(R);
                                break;
                            }
                        }

                        if (O.FilterType == AxFilterType.Numeric)
                        {
                            double vv = Col.ToNumeric(Value);
                            if ((vv > O.NumericValue2) || (vv < O.NumericValue1))
                            {
                                filtered = true;
                                LayoutRows.Remove(R);
                                break;
                            }
                        }
                    }


                }

                if (!filtered)
                {
                    i++;
                }

            }

        }


        /// <summary>
        /// A DataView already sorts its own rows, so sorting here is needed only when grouping must
        /// bring each group's rows together.
        /// </summary>
        void MakeSorting()
        {
            if (data is DataView && !Grouped) return;

            RowComparer Comp = new RowComparer();
            Comp.DS = this;
            Comp.sortedcolumns = SortedColumns;
            Comp.columns = Columns;
            Comp.groupedcolumns = GroupedColumns;
            LayoutRows.Sort(Comp);
        }

        /// <summary>
        /// Gives the rows heights 20, 18 and 25 the positions 0, 20 and 38, and a total height of
        /// 63.
        /// </summary>
        void RecalcHeights()
        {
            int y = 0;
            for (int i = 0; i < LayoutRows.Count; i++)
            {
                AxRow R = LayoutRows[i];
                if (!R.FilteredOut)
                {
                    R.YPosition = y;
                    y += R.Height;
                }

            }

            wholeheight = y;
        }

        /// <summary>
        /// Decides whether a layout list is needed. For a DataView, a sort alone is not enough,
        /// because the view sorts itself; for any other source, a non-empty sort string is.
        /// </summary>
        bool Layouted
        {
            get
            {
                if (data is DataView)
                {
                    if (Grouped || AutoHeight || Filtered)
                    {
                        return true;
                    }
                }
                else if(sort != "" || Grouped || Filtered || AutoHeight){
                    return true;
                }
                return false;
            }
        }

        /// <summary>
        /// A column is grouped when its GroupIndex is 0 or more.
        /// </summary>
        bool Grouped
        {
            get
            {
                foreach (Column c in Columns)
                {
                    if (c.GroupIndex >= 0)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        bool AutoHeight
        {
            get
            {
                foreach (Column c in Columns)
                {
                    if (c.AutoHeight)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        bool Filtered
        {
            get
            {
                return (Filters.Count > 0);
            }
        }
    }



    /// <summary>
    /// Orders columns by ascending GroupIndex.
    /// </summary>
    internal class GroupColumnComparer : IComparer<Column>
    {

        public int Compare(Column a1, Column a2)
        {
            return a1.GroupIndex.CompareTo(a2.GroupIndex);
        }
    }

    internal class RowComparer : IComparer<AxRow>
    {
        /// <summary>
        /// Null until the first grouped refresh, which is why Compare checks it before the grouping
        /// pass.
        /// </summary>
        public List<Column> groupedcolumns;
        public ColumnCollection columns;
        public List<SortedColumn> sortedcolumns;
        public AxDataSource DS;

        /// <summary>
        /// Compares grouped columns first, so that rows of one group end up adjacent, and then the
        /// sorted columns in order, a DESC column reversed. The first difference decides. Column
        /// names that are not found, and column types other than the four handled here, add nothing.
        /// </summary>
        public int Compare(AxRow a1, AxRow a2)
        {

            int i = 0;
            if (groupedcolumns != null)
            {
                for (i = 0; i < groupedcolumns.Count; i++)
                {
                    // Grouping levels always sort ascending; a DESC in the sort string affects
                    // only the pass over sorted columns below.
                    Column c = groupedcolumns[i];
                    object v1 = DS.GetData(a1.DataSourceIndex, c.DataField);
                    object v2 = DS.GetData(a2.DataSourceIndex, c.DataField);

                    if (c.ColumnType == ColumnType.Text || c.ColumnType == ColumnType.List || c.ColumnType == ColumnType.Lookup)
                    {
                        // Text, list and lookup columns compare their displayed strings, so "10"
                        // sorts before "9".
                        int cx = c.ToString(v1).CompareTo(c.ToString(v2));
                        if (cx != 0)
                        {
                            return cx;
                        }
                    }

                    if (c.ColumnType == ColumnType.Check)
                    {
                        bool vv1 = c.ToBoolean(v1);
                        bool vv2 = c.ToBoolean(v2);
                        int cx = vv1.CompareTo(vv2);
                        if (cx != 0)
                        {
                            return cx;
                        }
                    }
                    if (c.ColumnType == ColumnType.DateTime)
                    {
                        DateTime vv1 = c.ToDateTime(v1);
                        DateTime vv2 = c.ToDateTime(v2);
                        int cx = vv1.CompareTo(vv2);
                        if (cx != 0)
                        {
                            return cx;
                        }
                    }
                    if (c.ColumnType == ColumnType.Numeric)
                    {
                        double vv1 = c.ToNumeric(v1);
                        double vv2 = c.ToNumeric(v2);
                        int cx = vv1.CompareTo(vv2);
                        if (cx != 0)
                        {
                            return cx;
                        }
                    }
                }
            }

            i = 0;
            while (i < sortedcolumns.Count)
            {
                // Sorted column names come from the sort string and are found in the column
                // collection; a name with no column there is skipped.
                Column c = columns.ColumnByName(sortedcolumns[i].Name);
                if (c != null)
                {
                    object v1 = DS.GetData(a1.DataSourceIndex, c.DataField);
                    object v2 = DS.GetData(a2.DataSourceIndex, c.DataField);

                    if (c.ColumnType == ColumnType.Text || c.ColumnType == ColumnType.List || c.ColumnType == ColumnType.Lookup)
                    {
                        int cx = c.ToString(v1).CompareTo(c.ToString(v2));
                        if (cx != 0)
                        {
                            // A descending column reverses the result: comparing 3 with 10 gives
                            // -1, which becomes 1 for DESC.
                            return sortedcolumns[i].Desc ? -cx : cx;
                        }
                    }

                    if (c.ColumnType == ColumnType.Check)
                    {
                        bool vv1 = c.ToBoolean(v1);
                        bool vv2 = c.ToBoolean(v2);
                        int cx = vv1.CompareTo(vv2);
                        if (cx != 0)
                        {
                            return sortedcolumns[i].Desc ? -cx : cx;
                        }
                    }
                    if (c.ColumnType == ColumnType.DateTime)
                    {
                        DateTime vv1 = c.ToDateTime(v1);
                        DateTime vv2 = c.ToDateTime(v2);
                        int cx = vv1.CompareTo(vv2);
                        if (cx != 0)
                        {
                            return sortedcolumns[i].Desc ? -cx : cx;
                        }
                    }
                    if (c.ColumnType == ColumnType.Numeric)
                    {
                        double vv1 = c.ToNumeric(v1);
                        double vv2 = c.ToNumeric(v2);
                        int cx = vv1.CompareTo(vv2);
                        if (cx != 0)
                        {
                            return sortedcolumns[i].Desc ? -cx : cx;
                        }
                    }

                }

                i++;
            }


            // Rows equal on every compared column give 0, and List.Sort is not stable, so their
            // order may change between refreshes.
            return 0;

        }
    }
}
