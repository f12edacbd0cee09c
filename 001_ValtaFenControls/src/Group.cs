/*
 * Pairs a group index with a column index in two public fields.
 */
namespace ValtaFen.Controls
{
    internal class Group
    {
        public int GroupIndex;
        public int ColIndex;

        public Group(int groupindex, int colindex)
        {
            GroupIndex = groupindex;
            ColIndex = colindex;
        }
    }
}
