/*
 * Delegate signatures for grid events: scrolling, cell clicks, double clicks and edits, data and
 * height changes, header and status-button clicks, custom background and header painting, and
 * per-row height measurement.
 */
using System.Drawing;
using System.Windows.Forms;


namespace ValtaFen.Controls {
public delegate void AfterScrollHandler(CellData cell); 
public delegate void CellButtonClickHandler(CellData cell, CellValue value); 
public delegate void CellBackgroundPaintHandler(CellData cell, CFPaintEventArgs e, CellValue value, bool Selected, ref Color BackColor, ref bool BackgroundDone, ref bool BordersDone); 
public delegate void CellClickHandler(CellData cell, MouseEventArgs e); 
public delegate void CellDblClickHandler(CellData cell);
public delegate void CellDataChangeHandler(CellData cell, object NewValue);
public delegate void DataChangedHandler();
public delegate void DataHeightChangedHandler();
/// <summary>
/// The ref bool Done parameter lets a handler pass a flag back to the grid that raised the event.
/// </summary>
public delegate void HeaderButtonClickHandler(int ColIndex, ref bool Done);
public delegate void HeaderClickHandler(int ColIndex, ref bool Done);
public delegate void HeaderPaintHandler(CFPaintEventArgs e, int ColIndex, bool Down, ref bool Done);
public delegate void StatusButtonClickHandler(ref bool Done);
/// <summary>
/// Because Height is an out parameter, every handler must assign it for the given data row index
/// before it returns.
/// </summary>
public delegate void MeasureRowHeightHandler(int DataRowIndex, out int Height);
    
}
