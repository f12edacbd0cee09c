/*
 * Stores one summary result for column ColIndex at position X, with both a double and a DateTime
 * slot filled by the constructor.
 */
using System;
using System.Windows.Forms;

namespace ValtaFen.Controls
{
	public class GroupSummary
	{
		public int X;
		public int ColIndex;
		public double SummaryResult;
		public DateTime DateTimeSummaryResult;
		
		public GroupSummary(int x, int colindex, double value, DateTime date_value) 
		{
			X = x;
			ColIndex = colindex;
			SummaryResult = value;
			DateTimeSummaryResult = date_value;
		}
	}
}
