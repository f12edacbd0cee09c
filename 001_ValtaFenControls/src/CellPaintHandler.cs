/*
 * Delegate for custom cell painting; its ref parameters let a handler replace the color, font and
 * text, and set Done.
 */
using System.Drawing;
using System.Windows.Forms;


namespace ValtaFen.Controls {
public delegate void CellPaintHandler(CellData cell, CFPaintEventArgs e, CellValue value, bool Selected, ref Color ForeColor, ref Font Font, ref string Text, ref bool Done); 

}
