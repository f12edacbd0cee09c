/*
 * Holds three integer indexes for a cell, keeping the data row and grid row in separate fields so
 * they can differ.
 */
using System.Windows.Forms;

namespace ValtaFen.Controls
{
    public class CellData
    {
        public int DataRowIndex;
        public int GridRowIndex;
        public int ColIndex;
        
        public CellData(int datarowindex, int gridrowindex, int colindex)
        {
            DataRowIndex = datarowindex;
            GridRowIndex = gridrowindex;
            ColIndex = colindex;
        }
    }
}
