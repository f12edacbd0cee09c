/*
 * Enumerations for grid interaction states, summary kinds, group-total placement, column and
 * header heights, column kinds, filter value kinds and touch-scroll directions.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.Windows.Forms;


namespace ValtaFen.Controls {
    public enum UIAction { None, ResizeCol, CheckBoxChecking, ButtonPressed, HeaderPressed, HeaderButtonPressed, GroupHeaderButtonPressed, GroupButtonPressed, CellClicking, Scrolling };
    public enum ShowGroupTotalType { None, Under, Above }
    public enum SummaryType { None, Sum, Count, Max, Min, Avg }
    internal enum AxFilterType { Text, Numeric, DateTime, Boolean }

    public enum ColumnHeight { Normal, Double, Triple, x4, x5}
    public enum HeaderHeight { Default, Single}
    /// <summary>
    /// Lookup = 3 leaves the value 2 unused, so the following members count on from there: List is
    /// 4, Check 5, and so on up to Toolbar at 10.
    /// </summary>
    public enum ColumnType {Text, DateTime, Lookup = 3, List, Check, Image, Numeric, Button, Toolbar}

    public enum AxTouchScrolling { None, Horizontal, Vertical, Both }

}
