/*
 * Draws a grid control from off-screen bitmaps and turns mouse input into selection, column
 * resizing, group toggling, header presses and in-place editing. Resize rebuilds the bitmap pair
 * Buff and BuffRes, and Paint copies one of them to the screen. Before copying, Paint rebuilds
 * layout, summaries and the buffer when the needregroup, needrelayout, needresummary or Changed
 * flags ask for it. Most handlers repaint in the same order: set Changed (and any state flags),
 * set allowpainting_once, call Refresh, then restore allowpainting. PlaceEditor hosts a text, date
 * or lookup control over the current cell, and UnPlaceEditor writes its value back through
 * SetRowData before removing it.
 */
#region Using directives

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;

#endregion

namespace ValtaFen.Controls
{
    public partial class CompactGrid
        : UserControl, ISupportInitialize
    {
        #region Constructors & onload, onclose, etc.

        private void CompactGrid_Paint(object sender, PaintEventArgs e)
        {
            #region Begin

            // Without both buffers there is nothing to copy; they are null until Resize has built
            // them, or when building them threw.
            if (Buff == null) { return; }
            if (BuffRes == null) { return; }

            // Regrouping and relayout are deferred to the next paint, so several changes in a row
            // cost one layout pass.
            if (needregroup || needrelayout)
            {
                this.ReLayout(this, new EventArgs(), true);
            }

            if (needresummary)
            {
                this.ReSummary(false);
            }

            // A changed row count means the vertical scroll range is stale. The cursor is only
            // moved when the current row has left the window [TopRowIndex, TopRowIndex +
            // FullRowsDisplayed).
            if (Changed && lastRowCount != GetRowCount())
            {
                InitVScrollBar();
                if (CurrentRowIndex < TopRowIndex || CurrentRowIndex >= TopRowIndex + FullRowsDisplayed)
                {
                    PosCursor(CurrentRowIndex);
                }
            }


            // Paint gate: when painting is off and no column-resize preview is shown, this paint
            // is skipped but re-enabled, so only one paint is lost. Handlers that call Refresh and
            // then set allowpainting = true rely on this.
            if (!(allowpainting == true || UseRes == true))
            {
                allowpainting = true; return;
            }


            // A once-paint turns painting off afterwards. ColResize leaves it off so that the next
            // ordinary paint does not overwrite its preview.
            if (allowpainting_once == true)
            {
                allowpainting = false; allowpainting_once = false;
            }
            else
            {
                allowpainting = true; allowpainting_once = false;
            }


            // The counter is raised before the visibility check, so paints skipped for a hidden
            // parent are counted too.
            this.paints++;

            if (this.Parent != null) { if (!this.Parent.Visible) { return; } }


            #endregion

            // Any pending editor is hidden before the buffer is redrawn, so a stale editor never
            // shows over cells that may have moved.
            if (Changed == true)
            {
                this.Editor.Visible = false;

                if (this.Editor.editor != null)
                {
                    this.Editor.editor.Visible = false;
                }
                Refresh_Buff();

            }

            // PlaceEditor adds the editor hidden; it first becomes visible here, after the buffer
            // underneath is up to date.
            if (this.Editor.Visible)
            {
                if (this.Editor.On)
                {
                    this.Editor.editor.Visible = true;
                    if (!this.Editor.Control.Visible)
                    {
                        this.Editor.Control.Visible = true;
                    }
                    this.Editor.editor.Invalidate();

                }
            }

            // The target area leaves out the vertical scroll bar at all times, and the horizontal
            // one only while it is visible.
            Rectangle ParRect;

            if (hScrollBar1.Visible)
            {
                ParRect = new Rectangle(0, 0, base.Width - vScrollBar1.Width, base.Height - hScrollBar1.Height);
            }
            else
            {
                ParRect = new Rectangle(0, 0, base.Width - vScrollBar1.Width, base.Height);
            }

            // UseRes is set only while ColResize shows the buffer with a resize guide line, and
            // only the grid area is copied. Otherwise the whole Buff bitmap is drawn at the
            // origin.
            if (UseRes == true)
            {
                e.Graphics.DrawImage(BuffRes, ParRect, ParRect, GraphicsUnit.Pixel);
            }
            else
            {
                #region DrawFromBuff
                e.Graphics.DrawImage(Buff, 0, 0);
                #endregion DrawFromBuff
            }

            // hScroll sets Clipped together with CLIPPING_RECT; once this frame is painted the
            // partial-redraw region no longer applies.
            Clipped = false;


        }

        /// <summary>
        /// Recreates both back buffers at the new size and lays out the scroll bars, status panel
        /// and summary footer. Any exception is swallowed, including the ArgumentException that
        /// GDI+ throws for a zero-width or zero-height bitmap. In that case the buffers stay null
        /// and Paint draws nothing until a later resize succeeds.
        /// </summary>
        private void CompactGrid_Resize(object sender, EventArgs e)
        {
            try
            {
                // The new bitmaps are blank, so the next paint has to rebuild the buffer.
                this.Changed = true;

                if (GBuff != null) { GBuff.Dispose(); GBuff = null; }

                if (Buff != null) { Buff.Dispose(); Buff = null; }

                if (GBuffRes != null) { GBuffRes.Dispose(); GBuffRes = null; }

                if (BuffRes != null) { BuffRes.Dispose(); BuffRes = null; }

                // The forced collection frees GDI memory of the disposed bitmaps before equally
                // large new ones are allocated.
                GC.Collect();
                GC.WaitForPendingFinalizers();

                // Resize can arrive while the control is being torn down; it must not allocate
                // bitmaps then.
                if (IsDisposed) { return; }

                Buff = new Bitmap(base.Width, base.Height);

                GBuff = Graphics.FromImage(Buff);

                BuffRes = new Bitmap(base.Width, base.Height);

                GBuffRes = Graphics.FromImage(BuffRes);

                if (hScrollBar1.IsDisposed) { return; }
                if (vScrollBar1.IsDisposed) { return; }

                // The horizontal bar sits 1 px above the bottom edge and overlaps the vertical bar
                // by 1 px.
                this.hScrollBar1.Top = base.Height - this.hScrollBar1.Height - 1;


                this.hScrollBar1.Width = base.Width - vScrollBar1.Width + 1;

                this.FStatusPanel.Width = base.Width - vScrollBar1.Width - 1;

                this.PlaceSummaryFooter();

                // The vertical bar stops where the horizontal bar begins, if that bar is shown.
                if (hScrollBar1.Visible)
                {
                    vScrollBar1.Height = base.Height - hScrollBar1.Height + 1;
                }
                else
                {
                    vScrollBar1.Height = base.Height;
                }


                vScrollBar1.Left = base.ClientSize.Width - 12;


                // The horizontal scroll range depends on the new width.
                this.InitHScrollBar();

                this.Update();

            }
            catch (Exception)
            {
            }

        }
        #endregion


        #region VScrollBar
        /// <summary>
        /// Commits any open edit first, so the edited value is in the buffer, then repaints
        /// everything.
        /// </summary>
        private void hScrollBar1_ValueChanged(object sender, EventArgs e)
        {
            if (Editor.On)
            {
                UnPlaceEditor(false);
                Changed = true;
                Refresh_Buff();
            }
            Changed = true;
            this.Refresh();
        }
        #endregion


        #region HScrollBar

        /// <summary>
        /// Scrolls horizontally by moving the existing Buff pixels instead of redrawing every cell.
        /// Only a strip uncovered at one edge is marked through CLIPPING_RECT and Clipped. Example
        /// from hScrollBar1_ValueChanged_1: with FromXX = -1 and a new bar value of 20, ToXX = -21,
        /// so dx = 20. The image shifts 20 px left and the strip from Width-22 with width 22 is
        /// marked.
        /// </summary>
        private void hScroll(int FromXX, int ToXX)
        {
            // ScrollBySelf suppresses the bitmap shift during scrolls the grid starts itself.
            if (ScrollBySelf)
            {
                return;
            }

            int dx = FromXX - ToXX;



            if (dx > 0)
            {

                // Resets the clip to the full control so the self-copy is not cut by a previous
                // partial clip. The Clip getter returns a new Region, which is disposed here; the
                // setter keeps its own copy.
                GBuff.Clip.Dispose();
                using (Region clip = new Region(new Rectangle(0, 0, base.Width, base.Height)))
                    GBuff.Clip = clip;

                GBuff.DrawImage(Buff, new Rectangle(0, 0, base.Width - dx - 1, base.Height), new Rectangle(dx, 0, base.Width - dx - 1, base.Height), GraphicsUnit.Pixel);
                // The strip is 2 px wider than dx to cover the seam left by the copy, which is 1
                // px short.
                CLIPPING_RECT = new Rectangle(base.Width - dx - 2, 0, dx + 2, base.Height);
                Clipped = true;

                Changed = true;

                this.allowpainting_once = true;
                this.Refresh();
                this.allowpainting = true;


            }
            else
            {

                GBuff.Clip.Dispose();
                using (Region clip = new Region(base.ClientRectangle))
                    GBuff.Clip = clip;

                GBuff.DrawImage(Buff, new Rectangle(-dx, 0, base.Width + dx - 1, base.Height), new Rectangle(0, 0, base.Width + dx - 1, base.Height), GraphicsUnit.Pixel);
                CLIPPING_RECT = new Rectangle(0, 0, (-dx) + 2, base.Height);
                Clipped = true;

                Changed = true;

                this.allowpainting_once = true;
                this.Refresh();
                this.allowpainting = true;

            }

            // The footer is a separate control with its own column positions, so it must repaint
            // to stay aligned with the scrolled cells.
            if (this.SummaryFooter.Visible)
            {
                this.SummaryFooter.Invalidate();
            }

        }

        /// <summary>
        /// The bar value maps to the offset -Value - 1: value 0 gives -1 and value 20 gives -21.
        /// The current offset xx is passed as the starting point.
        /// </summary>
        private void hScrollBar1_ValueChanged_1(object sender, System.EventArgs e)
        {
            Changed = true;

            // An open editor is committed and removed first; otherwise it would stay at its old
            // position while the cells move under it.
            if (Editor.On)
            {
                UnPlaceEditor(false);
                Changed = true;
                Refresh_Buff();
            }

            hScroll(xx, -hScrollBar1.Value - 1);

        }
        #endregion

        #region UI



        /// <summary>
        /// Finds the column whose right border lies under the mouse, for resize. A hit is x within
        /// 2 px of the border: with Right = 100, x from 98 to 102. Only visible non-group columns
        /// count, the first match in column order wins, and -1 means no border.
        /// </summary>
        private int MouseInHeaderLeftSide(int x, int y)
        {
            int ht = -1;


            foreach (Column cc in this.Columns)
            {
                if (cc.Visible && cc.GroupIndex < 0)
                    if (cc.Rect.Right > x - 3 && cc.Rect.Right < x + 3 && cc.Rect.Top <= y && cc.Rect.Bottom >= y)
                    {
                        return this.Columns.IndexOf(cc);
                    }
            }

            return ht;
        }

        /// <summary>
        /// Finds which cell's drop-down button, the rightmost 16 px of a cell, is under the mouse.
        /// Returns (column, row), (-1, -1) inside the header, and column -1 when no button is hit.
        /// </summary>
        protected Point MouseCellButton(int x, int y)
        {
            int dcol = -1;
            int drow = -1;

            if (y < RealHeaderHeight)
            {
                return new Point(-1, -1);
            }

            if (RealRowHeight > 0)
            {
                // Example: header 20, row height 18, TopRowIndex 5, y = 60 gives row 5 + 40 / 18 =
                // 7.
                drow = TopRowIndex + (y - this.RealHeaderHeight) / RealRowHeight;
            }
            else
            {
                drow = TopRowIndex;
            }



            // Columns are scanned from last to first, so where rectangles overlap the later column
            // wins. This scan order is shared by the other hit tests.
            for (int j = Columns.Count - 1; j > -1; j--)
            {
                Column cc = Columns[j];

                // Column rectangles hold offsets within a row, so y is made relative to the top of
                // the hit row. In the example above yy = 2 * 18 + 20 = 56, so the local y is 4.
                int yy = (drow - this.TopRowIndex) * RealRowHeight + this.RealHeaderHeight;
                Rectangle cR = new Rectangle(cc.Rect.Right - 16, cc.Rect.Top, 16, cc.Rect.Height);

                if (cc.GroupIndex < 0 && cc.Visible && cR.Contains(new Point(x, y - yy)))
                {
                    dcol = j;
                    break;
                }
            }

            return new Point(dcol, drow);

        }


        /// <summary>
        /// Hit-tests the button drawn in a header cell's top-right corner: x in [Right-17, Right-1]
        /// and y in [Top-1, Top+17]. Returns -1 when header buttons are off or y lies below the
        /// header.
        /// </summary>
        private int MouseColHeaderButton(int x, int y)
        {
            int ht = -1;

            if (!this.FShowHeaderButtons) { return ht; }

            if (y > this.RealHeaderHeight) { return ht; }

            for (int j = Columns.Count - 1; j > -1; j--)
            {
                Column cc = Columns[j];
                if (cc.GroupIndex < 0 && cc.Visible && x >= cc.Rect.Right - 17 && x <= cc.Rect.Right - 1
                    && y >= cc.Rect.Top - 1 && y <= cc.Rect.Top + 17)
                {
                    ht = j;
                    break;
                }
            }

            return ht;
        }

        /// <summary>
        /// Returns the visible column whose rectangle contains the point in the header band. Unlike
        /// the other hit tests, it does not leave out group columns.
        /// </summary>
        private int MouseColHeader(int x, int y)
        {
            int ht = -1;

            if (y > this.RealHeaderHeight) { return -1; }


            for (int j = Columns.Count - 1; j > -1; j--)
            {
                Column cc = Columns[j];

                if (cc.Visible && cc.Rect.Contains(new Point(x, y)))
                {
                    ht = j;
                    break;
                }
            }

            return ht;
        }


        /// <summary>
        /// Walks the laid-out rows from TopRowIndex, adding up row heights, to find the expander
        /// button under the mouse. Rows with X &gt;= 0 are group rows of height FRowHeight, and X
        /// is their nesting level. The button spans one FGroupOffset step past the indent: with xx
        /// = 0, X = 1 and offset 16, that is 16 &lt; x &lt; 33.
        /// </summary>
        protected int MouseGroupButton(int x, int y)
        {
            int yy = RealHeaderHeight;
            for (int j = TopRowIndex; j < RowLayouts.Count; j++)
            {
                // Stops once the rows run past the visible client area.
                if (yy > base.ClientSize.Height)
                {
                    break;
                }
                int yy1;
                if (RowLayouts[j].X >= 0)
                {
                    yy1 = yy + FRowHeight;
                }
                else
                {
                    yy1 = yy + RealRowHeight;
                }
                if (y >= yy && y <= yy1)
                {
                    if (x > xx + RowLayouts[j].X * this.FGroupOffset && x < xx + RowLayouts[j].X * this.FGroupOffset + this.FGroupOffset + 1)
                    {
                        return j;
                    }
                }
                yy = yy1;
            }
            return -1;
        }

        /// <summary>
        /// Converts a client point into (column, row) for a data cell; rows are display indices.
        /// Ungrouped rows all share RealRowHeight, so the row is computed directly. Grouped rows
        /// have mixed heights and are walked as in MouseGroupButton, with 1 px slack on either
        /// side. Column matching allows 1 px above and 2 px below the cell rectangle, in row-local
        /// y.
        /// </summary>
        protected Point MouseCell(int x, int y)
        {
            int dcol = -1;
            int drow = -1;

            if (y < RealHeaderHeight) { return new Point(-1, -1); }

            int yy = 0;

            if (!this.FGrouped)
            {
                if (RealRowHeight > 0)
                {
                    drow = TopRowIndex + (y - RealHeaderHeight) / RealRowHeight;
                }
                else
                {
                    drow = TopRowIndex;
                }

                yy = (drow - TopRowIndex) * RealRowHeight + RealHeaderHeight;

            }
            else
            {
                int yy0 = RealHeaderHeight;
                for (int j = TopRowIndex; j < RowLayouts.Count; j++)
                {

                    if (yy0 > base.ClientSize.Height) { break; }

                    int yy1;
                    if (RowLayouts[j].X >= 0)
                    {
                        yy1 = yy0 + FRowHeight;
                    }
                    else
                    {
                        yy1 = yy0 + RealRowHeight;
                    }

                    if (y >= yy0 - 1 && y <= yy1 + 1)
                    {
                        yy = yy0;
                        drow = j;
                        break;
                    }

                    yy0 = yy1;
                }
            }

            for (int j = Columns.Count - 1; j > -1; j--)
            {
                Column cc = Columns[j];


                if (cc.GroupIndex < 0 && cc.Visible && cc.Rect.Top - 1 <= y - yy
                    && cc.Rect.Bottom + 2 >= y - yy && cc.Rect.Left <= x && cc.Rect.Right >= x)
                {
                    dcol = j;
                    break;
                }
            }

            return new Point(dcol, drow);

        }

        #region Editor


        /// <summary>
        /// Closes the in-place editor. If its value differs from the stored one, the value is
        /// written back with SetRowData, then summaries are recomputed and rows re-sorted as
        /// needed. Values are compared and stored per editor kind: a lookup's selected index
        /// becomes the item ID, text is compared as a string and dates as DateTime. Conversion or
        /// storage errors are swallowed, which leaves the row unchanged. This can be called when no
        /// editor is open; it then only clears state and may take focus.
        /// </summary>
        protected void UnPlaceEditor(bool keep_focus)
        {
            bool FChall = false;
            if (Editor.On)
            {
                // Write-back needs a data source: a data set or at least one local row.
                if (FDataSet != null || this.FRows.Count > 0)
                {
                    try
                    {

                        if (Editor.Control != null)
                        {
                            if (Editor.Control is ComboBox)
                            {
                                Column cc = Columns[Editor.ColIndex];
                                if (Convert.ToInt32(this.GetRowData(Editor.DataRowIndex, Editor.ColIndex, cc.DataField)) !=
                                    cc.Items.IDByIndex((Editor.Control as ComboBox).SelectedIndex))
                                {
                                    this.SetRowData(Editor.DataRowIndex, Editor.ColIndex, cc.DataField,
                                             cc.Items.IDByIndex((Editor.Control as ComboBox).SelectedIndex));
                                    FChall = true;
                                }
                            }
                            if (Editor.Control is TextBox)
                            {
                                if (this.GetRowData(Editor.DataRowIndex, Editor.ColIndex, Columns[Editor.ColIndex].DataField).
                                    ToString() != (Editor.Control as TextBox).Text)
                                {
                                    this.SetRowData(Editor.DataRowIndex, Editor.ColIndex, Columns[Editor.ColIndex].DataField,
                                        (Editor.Control as TextBox).Text);
                                    FChall = true;
                                }
                            }
                            if (Editor.Control is DateTimePicker)
                            {
                                if (Convert.ToDateTime(this.GetRowData(Editor.DataRowIndex, Editor.ColIndex, Columns[Editor.ColIndex].DataField)) !=
                                    (Editor.Control as DateTimePicker).Value)
                                {
                                    this.SetRowData(Editor.DataRowIndex, Editor.ColIndex, Columns[Editor.ColIndex].DataField,
                                             (Editor.Control as DateTimePicker).Value);
                                    FChall = true;
                                }
                            }
                        }
                    }
                    catch (Exception)
                    {
                    }

                    // Summaries only need recomputing when a value actually changed in a column
                    // that has a summary.
                    if (FChall && columns[Editor.ColIndex].SummaryType != SummaryType.None)
                    {
                        if (FChall) { this.ReSummary(false); }
                    }

                    // Re-sorting only happens when the grid is sorted by the edited column; edits
                    // elsewhere cannot change the row order.
                    if (Sorted)
                    {
                        if (FChall && (this.SortedColumn == Editor.ColIndex))
                        {
                            this.Resort();
                        }
                    }
                }
            }

            Editor.On = false;
            if (Editor.editor != null)
            {
                bool focus = false;
                // Focus is noted before disposal, so the grid can take it back instead of leaving
                // it nowhere.
                if (Editor.Control.Focused)
                {
                    focus = true;
                }
                // Cleared before the removal: losing focus there calls UnPlaceEditor again, which
                // then finds no editor to remove.
                var editor = Editor.editor;
                Editor.editor = null;
                Controls.Remove(editor);
                editor.Dispose();
                if (focus)
                {
                    this.Focus();
                }

            }
            // keep_focus asks for focus even when the editor did not have it, as Control_LostFocus
            // does when the grid already holds focus.
            if (keep_focus)
            {
                this.Focus();
            }
        }

        /// <summary>
        /// Opens an editor for the current cell if that cell can be edited: a data row (not a group
        /// row) and a String, Numeric, DateTime or Lookup column. The editor is created hidden,
        /// filled from the row data, added to the grid's controls and focused; Paint makes it
        /// visible. Editor.DataRowIndex holds the data row and Editor.RowIndex the display row.
        /// </summary>
        protected void PlaceEditor()
        {
            if (CurrentRowIndex < 0) { return; }

            // In grouped mode, rows with X >= 0 are group rows and have no cell to edit.
            if (FGrouped)
            {
                if (CurrentRowIndex >= RowLayouts.Count) { return; }
                int x = RowLayouts[CurrentRowIndex].X;
                if (x >= 0) { return; }
            }

            if (FCurrentColIndex < 0) { return; }

            if (CurrentRowIndex < 0) { return; }

            Column cc = columns[FCurrentColIndex];

            if (cc.ColumnType != ColumnType.DateTime &&
                cc.ColumnType != ColumnType.Lookup &&
                cc.ColumnType != ColumnType.String &&
                cc.ColumnType != ColumnType.Numeric) { return; }


            // uv maps the display row to the data row: through RowLayouts[].Y when grouped,
            // through the sort map when sorted, otherwise unchanged. A sort mapping that is not
            // below the row count is ignored, and the display index is kept.
            int uv = CurrentRowIndex;
            int rw = 0;
            if (FGrouped)
            {
                rw = RowLayouts[uv].Y;
                uv = rw;
            }
            else
            {
                if (Sorted)
                {
                    rw = RowIndexBySortedRowIndex(CurrentRowIndex);
                    if (rw < this.GetRowCount()) { uv = rw; }
                }
                else
                {
                    uv = CurrentRowIndex;
                }
            }

            // Text and numeric cells share a text box; a Numeric value is edited as the text the
            // column formats. Enter (KeyPress) and lost focus both commit.
            if (cc.ColumnType == ColumnType.String || (cc.ColumnType == ColumnType.Numeric))
            {
                TextEditor editor = new TextEditor();
                this.Editor.Control = editor.tb;
                Editor.editor = editor;
                Editor.editor.Visible = false;

                Editor.Control.Font = cc.Font;

                Editor.Control.LostFocus += new EventHandler(Control_LostFocus);
                Editor.Control.KeyPress += new KeyPressEventHandler(Control_KeyPress);

                if (cc.Multiline)
                {
                    editor.tb.Multiline = true;
                }
                else
                {

                    // A single-line box is 2 px shorter than its inner TextBox, so it fits within
                    // a row.
                    editor.Height = editor.tb.Height - 2;
                }

                if (cc.WordWrap)
                {
                    editor.tb.WordWrap = true;
                }

                editor.tb.ForeColor = cc.ForeColor;
                editor.tb.Text = cc.ToString(this.GetRowData(uv, FCurrentColIndex, cc.DataField));
                (Editor.Control as TextBox).SelectAll();

            }
            // The date editor commits only on Enter (KeyDown) or when another action calls
            // UnPlaceEditor; it has no lost-focus handler.
            if (cc.ColumnType == ColumnType.DateTime)
            {
                DateEditor editor = new DateEditor();
                this.Editor.Control = editor.dateTimePicker;

                Editor.Control.KeyDown += new KeyEventHandler(Control_KeyDown);


                editor.dateTimePicker.Format = DateTimePickerFormat.Custom;
                editor.dateTimePicker.CustomFormat = cc.CustomFormat;

                editor.dateTimePicker.Font = cc.Font;
                // The picker is shrunk 6 px and never allowed to reach the cell height. Example: a
                // 23 px picker gives 17, and in a 16 px cell that is clamped to 15.
                int ht = editor.dateTimePicker.Height - 6;


                if (ht >= cc.Rect.Height)
                {
                    ht = cc.Rect.Height - 1;
                }
                editor.Height = ht;

                // An unconvertible stored value is ignored, and the picker keeps its default date.
                try
                {
                    editor.dateTimePicker.Value = Convert.ToDateTime(this.GetRowData(uv, FCurrentColIndex, cc.DataField));
                }
                catch (Exception) { }

                editor.dateTimePicker.ShowUpDown = cc.DateTimeUpDown;
                editor.dateTimePicker.Font = cc.Font;

                Editor.editor = editor;
                Editor.editor.Visible = false;

            }

            // Lookup cells edit the item ID through a combo box, which lists item texts and maps
            // indexes back to IDs.
            if (cc.ColumnType == ColumnType.Lookup)
            {
                LookupEditor editor = new LookupEditor();
                // The combo starts at zero width and is widened to the editor's width + 2 once the
                // editor exists.
                editor.comboBox.Width = 0;

                this.Editor.Control = editor.comboBox;
                Editor.Control.LostFocus += new EventHandler(Control_LostFocus);
                Editor.Control.KeyDown += new KeyEventHandler(Control_KeyDown);

                editor.comboBox.ForeColor = cc.ForeColor;
                editor.comboBox.Font = cc.Font;


                editor.comboBox.Items.Clear();
                int ht = editor.comboBox.Height - 4;

                if (ht >= cc.Rect.Height)
                {
                    ht = cc.Rect.Height - 1;
                }
                editor.Height = ht;

                foreach (LookupItem it in cc.Items)
                {
                    // Each item records its combo index; this mapping is what IndexByID and
                    // IDByIndex use.
                    it.index = editor.comboBox.Items.Add(it.Text);
                }

                try
                {

                    editor.comboBox.SelectedIndex = cc.Items.IndexByID(Convert.ToInt32(this.GetRowData(uv, FCurrentColIndex, cc.DataField)));
                    editor.comboBox.Font = cc.Font;
                }
                catch (Exception) { }

                Editor.editor = editor;
                Editor.editor.Visible = false;

                editor.comboBox.Width = editor.Width + 2;

            }

            Editor.DataRowIndex = uv;
            Editor.editor.Visible = false;
            Controls.Add(Editor.editor);

            // Sent to the back and left hidden, so it does not flash before the next paint places
            // it over freshly drawn cells.
            Editor.editor.SendToBack();


            Editor.editor.Left = cc.Rect.Left;
            Editor.On = true;
            Editor.ColIndex = FCurrentColIndex;
            Editor.RowIndex = CurrentRowIndex;

            Editor.Control.Focus();

        }

        /// <summary>
        /// Enter (char 13) in the text editor commits the edit and repaints once. Marking the key
        /// handled keeps the TextBox from processing it.
        /// </summary>
        void Control_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == 13)
            {
                UnPlaceEditor(false);
                Changed = true;
                allowpainting_once = true;
                this.Refresh();
                allowpainting = true;

                e.Handled = true;


            }
        }

        /// <summary>
        /// The same commit on Enter for the date and lookup editors, which use KeyDown.
        /// </summary>
        void Control_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyData == Keys.Enter)
            {
                UnPlaceEditor(false);
                Changed = true;
                allowpainting_once = true;
                this.Refresh();
                allowpainting = true;

                e.Handled = true;


            }
        }

        /// <summary>
        /// If focus went to the grid itself, the grid keeps focus after the editor is removed. The
        /// buffer is redrawn with Refresh_Buff directly rather than through Refresh.
        /// </summary>
        void Control_LostFocus(object sender, EventArgs e)
        {
            if (this.Focused)
            {
                UnPlaceEditor(true);
            }
            else
            {
                UnPlaceEditor(false);
            }

            Changed = true;
            CurrentRowChanged = true;
            this.allowpainting_once = true;
            Refresh_Buff();
            this.allowpainting = true;

        }

        /// <summary>
        /// Previews a column resize: copies Buff into BuffRes, draws a 2 px black guide line at mx,
        /// and paints BuffRes without rebuilding Buff (Changed is false). Afterwards painting is
        /// left off, so the next ordinary paint does not erase the guide while the drag goes on.
        /// </summary>
        private void ColResize(int mx)
        {
            GBuffRes.DrawImage(Buff, 0, 0);
            using (System.Drawing.Pen p = new Pen(Color.Black))
            {
                p.Width = 2;
                GBuffRes.DrawLine(p, mx, 0, mx, base.ClientSize.Height - 1);
            }

            UseRes = true;
            Changed = false;
            this.allowpainting_once = true;
            this.Refresh();
            allowpainting = false;
            UseRes = false;
        }

        /// <summary>
        /// Public entry point for editing the current cell from code: it closes an open editor and
        /// places a new one. It repaints only if an editor was actually placed, which happens only
        /// for editable cell types.
        /// </summary>
        public void Edit()
        {
            if (Editor.On)
            {
                UnPlaceEditor(false);
            }
            this.PlaceEditor();
            if (Editor.On)
            {
                Changed = true;
                CurrentRowChanged = true;
                allowpainting_once = true;
                this.Refresh();
                allowpainting = true;
            }
        }

        #endregion Editor



        /// <summary>
        /// Hit-tests in a fixed priority: header button, column border (resize), group expander,
        /// data cell, then header. The first match sets UIAction and the mouse position that
        /// MouseMove goes on to use. Clicking a cell selects it, and a second click on the same
        /// cell, or on the same row when FRowSelect is set, opens the editor. With FImmediateEditor
        /// the first click opens it.
        /// </summary>
        private void CompactGrid_MouseDown(object sender, MouseEventArgs e)
        {
            this.Focus();

            this.ContextMenu = null;

            int k = -1;

            k = MouseColHeaderButton(e.X, e.Y);

            // Any open edit is committed before the header button press is shown, since the press
            // may rearrange columns.
            if (k >= 0)
            {
                if (Editor.On)
                {

                    UnPlaceEditor(false);
                    Changed = true;
                    CurrentRowChanged = true;
                    this.allowpainting_once = true;
                    Refresh_Buff();
                    this.allowpainting = true;
                }

                mx = e.X;
                my = e.Y;
                HeaderChanged = true;
                Changed = true;
                this.ColHeaderIndex = k;
                this.UIAction = UIAction.HeaderButtonPressed;

                allowpainting_once = true;
                this.Refresh();
                allowpainting = true;
                return;
            }


            k = MouseInHeaderLeftSide(e.X, e.Y);

            // Border dragging only starts when column resizing is allowed. mcol and the start
            // point are kept for the drag that follows.
            if (k >= 0 && this.FAllowColumnResize)
            {
                UnPlaceEditor(false);

                mcol = k;

                mx0 = e.X; mx = e.X;
                my0 = e.Y; my = e.Y;

                Changed = true;
                this.UIAction = UIAction.ResizeCol;
                ColResize(e.X);
                return;
            }

            if (this.FGrouped)
            {
                // Toggling an expander changes which rows exist, so the groups are rebuilt and the
                // cursor moves to the toggled group row.
                k = MouseGroupButton(e.X, e.Y);
                if (k >= 0)
                {
                    UnPlaceEditor(false);

                    RowLayouts[k].Expanded = !(RowLayouts[k].Expanded);
                    this.FormGroups();
                    CurrentRowIndex = k;
                    Changed = true;
                    this.Refresh();
                    Changed = false;
                    return;
                }
            }

            Point pp = MouseCell(e.X, e.Y);


            // Row indices from MouseCell are display rows, so they are checked against the visible
            // row count.
            if (pp.Y >= 0 && pp.Y < GetVisibleRowCount())
            {
                int OldRowIndex = CurrentRowIndex;
                int OldColIndex = FCurrentColIndex;

                if (this.FGrouped)
                {
                    // A click on a group row only moves the cursor; group rows have no cells to
                    // edit.
                    if (this.RowLayouts[pp.Y].X >= 0)
                    {
                        this.CurrentRowIndex = pp.Y;
                        Changed = true;
                        this.allowpainting_once = true;
                        this.Refresh();
                        this.allowpainting = true;
                        return;
                    }
                }

                this.CurrentRowIndex = pp.Y;
                this.FCurrentColIndex = pp.X;
                this.Editor.CellFocused = false;

                UnPlaceEditor(false);

                if (FCurrentColIndex >= 0 && FCurrentColIndex < Columns.Count
                    && FCurrentRowIndex >= 0 && FCurrentRowIndex < GetVisibleRowCount())
                {
                    Column cc = columns[FCurrentColIndex];

                    // Check cells toggle through UIAction.CheckBoxChecking, which the painting
                    // code reads; no editor is opened.
                    if (cc.ColumnType == ColumnType.Check)
                    {
                        this.UIAction = UIAction.CheckBoxChecking;
                        Changed = true;
                        allowpainting_once = true;
                        this.Refresh();
                        allowpainting = true;

                        return;

                    }
                    if (cc.ColumnType == ColumnType.List)
                    {
                        Point pp1 = MouseCellButton(e.X, e.Y);

                        // Only a hit on the current cell's own button counts as a press; a click
                        // elsewhere in a List cell just selects it. A press on the already-current
                        // cell still sets CurrentRowChanged, so the row is redrawn in its pressed
                        // state.
                        if (pp1.X == this.FCurrentColIndex && pp1.Y == this.CurrentRowIndex)
                        {
                            this.UIAction = UIAction.ButtonPressed;
                            if (FCurrentColIndex == OldColIndex && CurrentRowIndex == OldRowIndex)
                            {
                                this.CurrentRowChanged = true;
                            }

                            this.Changed = true;
                            this.Refresh_Buff();
                            this.Invalidate();
                            this.mx = e.X;
                            this.my = e.Y;
                        }
                        else
                        {
                            Changed = true;
                            allowpainting_once = true;
                            this.Refresh();
                            allowpainting = true;
                        }

                        return;
                    }

                    if (this.FImmediateEditor || ((this.FRowSelect || FCurrentColIndex == OldColIndex)
                        && CurrentRowIndex == OldRowIndex))
                    {
                        if (FCurrentColIndex >= 0)
                        {
                            if (cc.Editable)
                            {
                                bool ed = true;
                                if (cc.Editable)
                                {
                                    if (ed)
                                    {
                                        PlaceEditor();
                                        if (Editor.On)
                                        {
                                            Changed = true;
                                            allowpainting_once = true;
                                            this.Refresh();
                                            allowpainting = true;
                                        }
                                        Editor.Control.Focus();
                                    }
                                }
                                return;
                            }
                        }

                    }
                }

                // A click that selects without editing still redraws the cursor row.
                Changed = true;
                CurrentRowChanged = true;
                this.allowpainting_once = true;
                this.Refresh();
                allowpainting = true;
            }


            // The header is tested last. It is also reached after a cell click that did not return
            // early.
            k = MouseColHeader(e.X, e.Y);

            if (k >= 0)
            {
                UnPlaceEditor(false);

                mx = e.X;
                my = e.Y;
                HeaderChanged = true;
                Changed = true;
                this.ColHeaderIndex = k;
                this.UIAction = UIAction.HeaderPressed;

                allowpainting_once = true;
                this.Refresh();
                allowpainting = true;
            }

        }




        /// <summary>
        /// While the left button is held, the pressed state chosen in MouseDown is followed. For
        /// button and header presses the position is updated and a single paint shows the pressed
        /// look, whether or not the mouse is still over the target. HeaderChanged is cleared right
        /// after that paint, so the header is only redrawn for these frames.
        /// </summary>
        private void CompactGrid_MouseMove(object sender, MouseEventArgs e)
        {

            if (e.Button == System.Windows.Forms.MouseButtons.Left)
            {
                if (this.UIAction == UIAction.ButtonPressed)
                {
                    mx = e.X;
                    my = e.Y;

                    this.CurrentRowChanged = true;
                    Changed = true;
                    this.allowpainting_once = true;
                    this.Refresh();
                    allowpainting = true;

                }

                if (this.UIAction == UIAction.HeaderPressed)
                {
                    mx = e.X;
                    my = e.Y;
                    HeaderChanged = true;
                    Changed = true;

                    allowpainting_once = true;
                    this.Refresh();
                    allowpainting = true;
                    HeaderChanged = false;
                }

                if (this.UIAction == UIAction.HeaderButtonPressed)
                {
                    mx = e.X;
                    my = e.Y;
                    HeaderChanged = true;
                    Changed = true;

                    allowpainting_once = true;
                    this.Refresh();
                    allowpainting = true;
                    HeaderChanged = false;
                }



            }
            if (e.Button == MouseButtons.Left)
            {
                // A column drag moves the guide line on every move; the column width itself is not
                // changed here.
                if (this.UIAction == UIAction.ResizeCol)
                {
                    mx = e.X;
                    my = e.Y;
                    ColResize(mx);
                    return;
                }
            }

        }


        #endregion
    }
}
