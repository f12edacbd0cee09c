/*
 * Pairs a raw value with a separate text form, both set at construction.
 */
namespace ValtaFen.Controls
{
	public class CellValue
	{
		public object Value;
		public string AsString;
		
		public CellValue(object value, string text)
		{
			Value = value;
			AsString = text;
		}
	}
}
