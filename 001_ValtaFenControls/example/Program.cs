/*
 * Demonstrates AxDataSource in a small window. The constructor fills a visits table and its column
 * set and binds them to the source with a sort and a filter. Fill copies the layout rows, city
 * headers included, into a ListView. Fill runs once at the end of the constructor and again on
 * each HeightChanged, the only event that refreshes the list.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using ValtaFen.Controls;

namespace ValtaFenExample
{
    // A list of visits laid out by AxDataSource: grouped by city, sorted by date (newest first),
    // filtered to the open ones; the small image button switches the filter on and off.
    class MainForm : Form
    {
        DataTable visits = new DataTable();
        ColumnCollection columns = new ColumnCollection();
        AxDataSource source;
        ListView list = new ListView { View = View.Details, FullRowSelect = true, Dock = DockStyle.Fill };
        Label status = new Label { AutoSize = true, Location = new Point(30, 6) };

        MainForm()
        {
            Text = "AxDataSource";
            ClientSize = new Size(420, 320);
            // City gets no list column because its values show as the group header rows.
            foreach (string c in new[] { "Client", "Date", "Amount", "Open" }) list.Columns.Add(c, c == "Client" ? 160 : 80);
            visits.Columns.Add("Client", typeof(string));
            visits.Columns.Add("City", typeof(string));
            visits.Columns.Add("Date", typeof(DateTime));
            visits.Columns.Add("Amount", typeof(double));
            visits.Columns.Add("Open", typeof(bool));
            visits.Rows.Add("Boulangerie Roux", "Lyon", new DateTime(2024, 3, 4), 120.0, true);
            visits.Rows.Add("Garage Martin", "Paris", new DateTime(2024, 2, 12), 80.5, true);
            visits.Rows.Add("Hotel du Parc", "Lyon", new DateTime(2024, 1, 20), 310.0, false);
            visits.Rows.Add("Pharmacie Blanc", "Paris", new DateTime(2024, 3, 18), 45.0, true);
            visits.Rows.Add("Ecole Jaures", "Nice", new DateTime(2024, 2, 28), 200.0, true);
            visits.Rows.Add("Cafe Central", "Lyon", new DateTime(2024, 2, 2), 60.0, true);
            columns.Add(new Column("Client", ColumnType.Text));
            columns.Add(new Column("City", ColumnType.Text) { GroupIndex = 0 });
            columns.Add(new Column("Date", ColumnType.DateTime));
            columns.Add(new Column("Amount", ColumnType.Numeric));
            columns.Add(new Column("Open", ColumnType.Check));

            source = new AxDataSource(columns, 18);
            // Every row measures 18, the same as the default height given to the constructor.
            source.MeasureRowHeight += (int i, out int h) => h = 18;
            source.HeightChanged += Fill;
            source.DataChanged += () => { };
            source.DataSource = visits;
            source.Sort = "Date DESC";
            // With Open filtered to true, Hotel du Parc drops out and five of the six visits
            // remain; under Date DESC, Lyon lists Boulangerie Roux before Cafe Central.
            source.AddFilter("Open", true);

            // A 15x15 funnel drawn on magenta serves as the filter button's icon.
            var image = new Bitmap(15, 15);
            using (Graphics g = Graphics.FromImage(image))
            {
                g.Clear(Color.Magenta);
                g.FillPolygon(Brushes.SteelBlue, new[] { new Point(1, 2), new Point(13, 2), new Point(8, 8), new Point(8, 13), new Point(6, 13), new Point(6, 8) });
            }
            var filter = new SmallImageButton { Image = image, Location = new Point(4, 3) };
            filter.Click += (s, e) =>
            {
                // ColumnFiltered decides the toggle, so a click removes the Open filter when it is
                // set and adds it back otherwise.
                if (source.ColumnFiltered("Open")) source.DeleteFilterByColumnName("Open"); else source.AddFilter("Open", true);
            };
            var top = new Panel { Dock = DockStyle.Top, Height = 27 };
            top.Controls.Add(filter);
            top.Controls.Add(status);
            Controls.Add(list);
            Controls.Add(top);
            Fill();
        }

        void Fill()
        {
            list.Items.Clear();
            for (int i = 0; i < source.LayoutedCount; i++)
            {
                string group;
                if (source.GetGroupIndex(i, out group) >= 0)
                {
                    // A header row holds no data, so the loop skips the casts below, which would
                    // fail on the null it returns.
                    list.Items.Add(new ListViewItem(group) { BackColor = Color.LightSteelBlue, Font = new Font(list.Font, FontStyle.Bold) });
                    continue;
                }
                list.Items.Add(new ListViewItem(new[] {
                    (string)source.GetLayoutedData(i, "Client"),
                    ((DateTime)source.GetLayoutedData(i, "Date")).ToString("yyyy-MM-dd"),
                    ((double)source.GetLayoutedData(i, "Amount")).ToString("0.00"),
                    (bool)source.GetLayoutedData(i, "Open") ? "yes" : "no" }));
            }
            // LayoutedCount includes header rows: with the filter on, five visits plus the Lyon,
            // Nice and Paris headers make 8.
            status.Text = string.Format("{0} layout rows from {1}, sort: {2}, filter on Open: {3}",
                source.LayoutedCount, source.Count, source.Sort, source.ColumnFiltered("Open") ? "yes" : "no");
        }

        /// <summary>
        /// Windows Forms needs its UI thread in a single-threaded COM apartment.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.Run(new MainForm());
        }
    }
}
