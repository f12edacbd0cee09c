/*
 * Checks AxDataSource, which lays the rows of a bound source out for a grid, against one
 * five-person table. It covers counting and reading through a DataTable, a filtered DataView, a
 * DataSet with a member and a plain list, then filters, sort strings, group header rows and row
 * heights. People and Columns build matching fixtures, and Source wires the height events before
 * it assigns DataSource. Layout flattens the layout rows into one comma-separated string, so each
 * case compares a single value.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using ValtaFen.Controls;
using Xunit;

namespace ValtaFenControls.Tests
{
    public class AxDataSourceTests
    {
        /// <summary>
        /// Ages 25 to 45 and birth dates are all distinct, Paris and Lyon have two people each and
        /// Nice one, and only Bob and Eve are inactive, so each filter or sort below has exactly
        /// one expected order.
        /// </summary>
        static DataTable People()
        {
            var t = new DataTable("People");
            t.Columns.Add("Name", typeof(string));
            t.Columns.Add("City", typeof(string));
            t.Columns.Add("Age", typeof(int));
            t.Columns.Add("Born", typeof(DateTime));
            t.Columns.Add("Active", typeof(bool));
            t.Rows.Add("Ann", "Paris", 25, new DateTime(1990, 1, 5), true);
            t.Rows.Add("Bob", "Lyon", 35, new DateTime(1985, 6, 10), false);
            t.Rows.Add("Cid", "Paris", 45, new DateTime(1975, 3, 20), true);
            t.Rows.Add("Dan", "Lyon", 30, new DateTime(1992, 11, 2), true);
            t.Rows.Add("Eve", "Nice", 40, new DateTime(1980, 8, 15), false);
            return t;
        }

        /// <summary>
        /// Each ColumnType matches the DataTable type of its field, so the text, range and check
        /// filters below each hit a column of the matching kind.
        /// </summary>
        static ColumnCollection Columns()
        {
            return new ColumnCollection {
                new Column("Name", ColumnType.Text), new Column("City", ColumnType.Text),
                new Column("Age", ColumnType.Numeric), new Column("Born", ColumnType.DateTime),
                new Column("Active", ColumnType.Check) };
        }

        // The grid that owns a data source always answers these events.
        static AxDataSource Source(ColumnCollection cols, object data, MeasureRowHeightHandler measure = null)
        {
            var ds = new AxDataSource(cols, 20);
            // Without a measure handler, every row measures 20, the same default height given to
            // the constructor.
            ds.MeasureRowHeight += measure ?? ((int i, out int h) => h = 20);
            ds.HeightChanged += () => { };
            ds.DataSource = data;
            return ds;
        }

        // Layout rows as text: a header is "G<level>:<value>", a data row its Name.
        static string Layout(AxDataSource ds)
        {
            return string.Join(",", Enumerable.Range(0, ds.LayoutedCount).Select(i =>
            {
                string v;
                // A negative group index marks a data row; for a header, v receives the grouped
                // value.
                int g = ds.GetGroupIndex(i, out v);
                return g >= 0 ? "G" + g + ":" + v : (string)ds.GetLayoutedData(i, "Name");
            }));
        }

        /// <summary>
        /// Each case gives the source, its DataMember, the expected Count and the Name expected at
        /// index 1. The Paris view keeps Ann and Cid, so its second is Cid; for the string list,
        /// the test expects the item itself, b.
        /// </summary>
        public static IEnumerable<object[]> Sources()
        {
            var t = People();
            yield return new object[] { t, "", 5, "Bob" };
            yield return new object[] { new DataView(t, "City = 'Paris'", "", DataViewRowState.CurrentRows), "", 2, "Cid" };
            var set = new DataSet();
            set.Tables.Add(People());
            yield return new object[] { set, "People", 5, "Bob" };
            yield return new object[] { new List<string> { "a", "b", "c" }, "", 3, "b" };
        }

        [Theory]
        [MemberData(nameof(Sources))]
        public void CountsAndReadsEachKindOfSource(object data, string member, int count, string second)
        {
            // Counts DataChanged raises; the assertion below expects exactly two, matching the
            // assignments of DataSource and DataMember, even when the member is an empty string.
            int changed = 0;
            var ds = new AxDataSource(Columns(), 20);
            ds.DataChanged += () => changed++;
            ds.HeightChanged += () => { };
            ds.DataSource = data;
            ds.DataMember = member;

            Assert.Equal(count, ds.Count);
            Assert.Equal(second, ds.GetData(1, "Name"));
            Assert.Equal(2, changed);
        }

        public static IEnumerable<object[]> FilterCases()
        {
            // A text filter matches anywhere in the value and ignores case: par finds Paris, and n
            // further down finds Lyon and Nice but not Paris.
            yield return new object[] { (Action<AxDataSource>)(ds => ds.AddFilter("City", "par")), "Ann,Cid" };
            // Ranges include both ends: Age 30 to 40 keeps Dan at 30 and Eve at 40.
            yield return new object[] { (Action<AxDataSource>)(ds => ds.AddFilter("Age", 30.0, 40.0)), "Bob,Dan,Eve" };
            // Ann, born exactly on the end day, stays; Cid and Dan fall outside the range.
            yield return new object[] { (Action<AxDataSource>)(ds => ds.AddFilter("Born", new DateTime(1980, 1, 1), new DateTime(1990, 1, 5))), "Ann,Bob,Eve" };
            yield return new object[] { (Action<AxDataSource>)(ds => ds.AddFilter("Active", false)), "Bob,Eve" };
            // Two filters combine: LYON gives Bob and Dan, and Age 31 to 50 then drops Dan at 30.
            yield return new object[] { (Action<AxDataSource>)(ds => { ds.AddFilter("City", "LYON"); ds.AddFilter("Age", 31.0, 50.0); }), "Bob" };
            // SetFilterByColumnName matches the column name ignoring case and replaces the x
            // filter, which on its own would keep no one.
            yield return new object[] { (Action<AxDataSource>)(ds => { ds.AddFilter("City", "x"); ds.SetFilterByColumnName("city", "n"); }), "Bob,Dan,Eve" };
            // Deleting by name, again ignoring case, brings back every row.
            yield return new object[] { (Action<AxDataSource>)(ds => { ds.AddFilter("City", "x"); ds.DeleteFilterByColumnName("CITY"); }), "Ann,Bob,Cid,Dan,Eve" };
        }

        [Theory]
        [MemberData(nameof(FilterCases))]
        public void FiltersKeepOnlyMatchingRows(Action<AxDataSource> filter, string expected)
        {
            var ds = Source(Columns(), People());
            // Source attaches no DataChanged handler, so one is attached before the filters run.
            ds.DataChanged += () => { };
            filter(ds);

            Assert.Equal(expected, Layout(ds));
        }

        /// <summary>
        /// Age ascending runs 25, 30, 35, 40, 45. In City, Age desc, Lyon gives Bob (35) before Dan
        /// (30) and Paris gives Cid (45) before Ann (25), and Age counts as sorted descending even
        /// though it is the second key.
        /// </summary>
        [Theory]
        [InlineData("Age", "Ann,Dan,Bob,Eve,Cid", true, false)]
        [InlineData("Age DESC", "Cid,Eve,Bob,Dan,Ann", true, true)]
        [InlineData("City, Age desc", "Bob,Dan,Eve,Cid,Ann", true, true)]
        [InlineData("City DESC,Name ASC", "Ann,Cid,Eve,Bob,Dan", false, false)]
        [InlineData("Born desc", "Dan,Ann,Bob,Eve,Cid", false, false)]
        public void SortStringOrdersRows(string sort, string expected, bool ageSorted, bool ageDesc)
        {
            var ds = Source(Columns(), People());
            ds.Sort = sort;

            // Sorted looks the column up ignoring case and, as the last two cases show, reports
            // false for both values when the column is not in the sort.
            bool desc;
            Assert.Equal(ageSorted, ds.Sorted("age", out desc));
            Assert.Equal(ageDesc, desc);
            Assert.Equal(expected, Layout(ds));
        }

        [Fact]
        public void DataViewSortsItselfAndReportsItsSort()
        {
            // The view's own Sort is taken as the current sort, and assigning ds.Sort writes
            // through to the view, replacing Age DESC with Name.
            var view = new DataView(People()) { Sort = "Age DESC" };
            var ds = Source(Columns(), view);

            bool desc;
            Assert.True(ds.Sorted("Age", out desc));
            Assert.True(desc);
            Assert.Equal("Cid,Eve,Bob,Dan,Ann", Layout(ds));

            ds.Sort = "Name";
            Assert.Equal("Name", view.Sort);
            Assert.True(ds.Sorted("name", out desc));
            Assert.False(ds.Sorted("Age", out desc));
            Assert.Equal("Ann,Bob,Cid,Dan,Eve", Layout(ds));
        }

        /// <summary>
        /// Headers come in ascending city order, with the rows inside each group in Name order; in
        /// the two-level case, False comes before True.
        /// </summary>
        [Theory]
        [InlineData(false, "G0:Lyon,Bob,Dan,G0:Nice,Eve,G0:Paris,Ann,Cid")]
        // An outer change restarts the inner groups, as MakeGrouping describes.
        [InlineData(true, "G0:Lyon,G1:False,Bob,G1:True,Dan,G0:Nice,G1:False,Eve,G0:Paris,G1:True,Ann,Cid")]
        public void GroupingInsertsHeaderRows(bool byActiveToo, string expected)
        {
            var cols = Columns();
            cols.ColumnByName("City").GroupIndex = 0;
            if (byActiveToo) cols.ColumnByName("Active").GroupIndex = 1;
            var ds = Source(cols, People());
            ds.Sort = "Name";

            Assert.Equal(expected, Layout(ds));
            // Header rows carry no data, so reading Name at header row 0 gives null.
            Assert.Null(ds.GetLayoutedData(0, "Name"));
            Assert.Equal(0, ds.GroupOrder(cols.ColumnByName("City")));
        }

        [Fact]
        public void MeasuredHeightsGiveYPositions()
        {
            var cols = Columns();
            // Name is marked AutoHeight so the measured heights apply; the handler gives row 1 a
            // height of 35 and every other row 20.
            cols.ColumnByName("Name").AutoHeight = true;
            var ds = Source(cols, People(), (int i, out int h) => h = i == 1 ? 35 : 20);
            ds.RefreshAll();

            int h1;
            // Each Y position is the sum of the heights before that row: 0, 20, then 20+35=55, 75
            // and 95. The 20 passed in is the default row height.
            Assert.Equal(new[] { 0, 20, 55, 75, 95 }, Enumerable.Range(0, 5).Select(i => ds.GetY(i, 20, out h1)).ToArray());
            ds.GetY(1, 20, out h1);
            Assert.Equal(35, h1);
            // 115 is 20+35+20+20+20.
            Assert.Equal(115, ds.GetWholeHeight(20));

            // Group headers take 20 each: Lyon, Nice and Paris.
            cols.ColumnByName("City").GroupIndex = 0;
            ds.RefreshAll();
            // 115 + 3 × 20 = 175.
            Assert.Equal(175, ds.GetWholeHeight(20));
        }

        [Fact]
        public void WithoutLayoutRowsHaveUniformHeight()
        {
            // Without an AutoHeight column, every row takes the default 20: row 3 starts at 3 × 20
            // = 60, five rows make 100, y 65 lies in row 3, and y 101, past the end, gives -1.
            var ds = Source(Columns(), People());

            int h;
            Assert.Equal(60, ds.GetY(3, 20, out h));
            Assert.Equal(20, h);
            Assert.Equal(100, ds.GetWholeHeight(20));
            Assert.Equal(3, ds.GetRowByY(65, 20));
            Assert.Equal(-1, ds.GetRowByY(101, 20));
        }
    }
}
