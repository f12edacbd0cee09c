/*
 * Covers three small pieces of the controls library: the OnChange events of RowCollection and Row,
 * the Russian captions of Globalization, and the painting and mouse handling of SmallImageButton.
 * The button test reaches protected handlers through a nested subclass and paints into bitmaps so
 * that pixels can be compared.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using ValtaFen.Controls;
using Xunit;

namespace ValtaFenControls.Tests
{
    public class ControlsTests
    {
        /// <summary>
        /// Each case is one change and the number of OnChange raises it should cause; replacing a
        /// row through the indexer raises none.
        /// </summary>
        public static IEnumerable<object[]> RowChanges()
        {
            yield return new object[] { (Action<RowCollection>)(c => c.Add(new Row())), 1 };
            yield return new object[] { (Action<RowCollection>)(c => ((IList)c).Add(new Row())), 1 };
            yield return new object[] { (Action<RowCollection>)(c => c.Insert(0, new Row())), 1 };
            yield return new object[] { (Action<RowCollection>)(c => c.Remove(c[0])), 1 };
            // Remove(object) raises once inside Remove(Row) and once more after it.
            yield return new object[] { (Action<RowCollection>)(c => c.Remove((object)c[0])), 2 };
            yield return new object[] { (Action<RowCollection>)(c => c.RemoveAt(1)), 1 };
            yield return new object[] { (Action<RowCollection>)(c => c.Clear()), 1 };
            yield return new object[] { (Action<RowCollection>)(c => c[0] = new Row()), 0 };
        }

        [Theory]
        [MemberData(nameof(RowChanges))]
        public void RowCollectionRaisesOnChange(Action<RowCollection> change, int expected)
        {
            // Two rows are added before subscribing, so their raises are not counted, and Remove
            // and RemoveAt(1) have rows to take.
            var rows = new RowCollection();
            rows.Add(new Row(new[] { "a", "b" }));
            rows.Add(new Row(new object[] { 1, 2.5 }));
            int raised = 0;
            rows.OnChange += (s, e) => raised++;

            change(rows);

            Assert.Equal(expected, raised);
        }

        [Fact]
        public void RowRaisesOnChangeWhenDataIsReplaced()
        {
            var row = new Row(new object[] { 1, "x" });
            int raised = 0;
            row.OnChange += (s, e) => raised++;

            // Writing into the existing array goes unseen; only assigning a whole new array raises
            // OnChange.
            row.StringData[0] = "2";
            Assert.Equal(0, raised);
            row.StringData = new[] { "3", "y" };
            Assert.Equal(1, raised);
            Assert.Equal(new[] { "3", "y" }, row.StringData);
        }

        [Fact]
        public void SetRussianReplacesEveryCaption()
        {
            // english stays untouched as the reference: every public field must hold an English
            // caption and must change after SetRussian.
            var english = new Globalization();
            var g = new Globalization();
            Assert.Equal("Cancel Filter", g.Menu_CancelFilter);

            g.SetRussian();

            Assert.Equal("Отменить Фильтр", g.Menu_CancelFilter);
            Assert.Equal("с", g.Filter_Interval_From);
            foreach (FieldInfo f in typeof(Globalization).GetFields())
            {
                Assert.NotNull(f.GetValue(english));
                Assert.NotEqual(f.GetValue(english), f.GetValue(g));
            }
        }

        /// <summary>
        /// Inside ControlsTests, this nested name hides the Windows Forms Button. It calls the
        /// protected mouse handlers directly, with no real input, and Draw paints the control into
        /// a bitmap of its current size.
        /// </summary>
        class Button : SmallImageButton
        {
            public void Down() { OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)); }
            public void Up() { OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)); }
            public Bitmap Draw()
            {
                var bmp = new Bitmap(Width, Height);
                using (var g = Graphics.FromImage(bmp)) OnPaint(new PaintEventArgs(g, ClientRectangle));
                return bmp;
            }
        }

        [Fact]
        public void SmallImageButtonDrawsImageAndShowsPressed()
        {
            // A 9x9 image, white (its key colour, drawn transparent) with a red centre.
            var image = new Bitmap(9, 9);
            using (var g = Graphics.FromImage(image)) { g.Clear(Color.White); g.FillRectangle(Brushes.Red, 3, 3, 3, 3); }
            var b = new Button { Image = image };
            var events = new List<string>();
            b.MouseDown += (s, e) => events.Add("down");
            b.MouseUp += (s, e) => events.Add("up");

            // Snapshots are taken released, pressed, released again and after growing to 30x30;
            // the recorded events show MouseDown and MouseUp are still raised.
            Bitmap up = b.Draw();
            b.Down();
            Bitmap down = b.Draw();
            b.Up();
            Bitmap again = b.Draw();
            b.Size = new Size(30, 30);
            Bitmap larger = b.Draw();

            Assert.Equal(new[] { "down", "up" }, events);
            // Corner pixels (0,0) and, after resizing, (29,29) are expected to be black, and
            // (10,10) red from the image in both states.
            Assert.Equal(Color.Black.ToArgb(), larger.GetPixel(29, 29).ToArgb());

            Assert.Equal(Color.Black.ToArgb(), up.GetPixel(0, 0).ToArgb());
            Assert.Equal(Color.Red.ToArgb(), up.GetPixel(10, 10).ToArgb());
            Assert.Equal(Color.Red.ToArgb(), down.GetPixel(10, 10).ToArgb());
            // Pixel (6,6) shows the pressed state: Control colour before and after,
            // ControlDarkDark while pressed.
            Assert.Equal(SystemColors.Control.ToArgb(), up.GetPixel(6, 6).ToArgb());
            Assert.Equal(SystemColors.ControlDarkDark.ToArgb(), down.GetPixel(6, 6).ToArgb());
            Assert.Equal(SystemColors.Control.ToArgb(), again.GetPixel(6, 6).ToArgb());
        }
    }
}
