/*
 * Defines an exception whose Message and ToString both return only the string given to its
 * constructor.
 */
using System;
using System.Net.Security;
using System.Net.Sockets;
using System.Security;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;

namespace Dratalin.Email
{
	/// <summary>
	/// Pop3Exception: Custom exception that indicates problems accessing POP 3 mail server
	/// </summary>
	public class Pop3Exception : Exception
	{

		/// <summary>
		/// Stays null when the parameterless constructor is used, so Message and ToString then
		/// return null.
		/// </summary>
		private string m_exceptionString;
		public Pop3Exception() {m_exceptionString=null;}
		public Pop3Exception(string exceptionString) {m_exceptionString=exceptionString;}
		public Pop3Exception(string exceptionString, Exception ex) :
			base(exceptionString, ex) {m_exceptionString=exceptionString;}
		public override  string Message 
		{
			get {return m_exceptionString;}
		}
		/// <summary>
		/// Returns only the stored text, leaving out the type name, stack trace and any inner
		/// exception.
		/// </summary>
		public override string ToString() {return m_exceptionString;}
	}
}
