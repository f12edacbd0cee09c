using System;
using System.ComponentModel;
using System.Net;
using System.Net.Mail;

namespace Dratalin.Email
{
	/// <summary>
	/// Smtp: sends one message, with at most one attached file, through an SMTP server on port 25.
	/// </summary>
	public class Smtp : Component
	{
		public string Server { get; set; }
		public string UserName { get; set; }
		public string Password { get; set; }
		public string To { get; set; }
		public string From { get; set; }
		public string Subject { get; set; }
		public string MessageText { get; set; }
		/// <summary>Timeout of the whole send, in seconds.</summary>
		public int Timeout { get; set; } = 30;
		/// <summary>Path of the file to attach; none when empty.</summary>
		public string Attachments { get; set; }

		/// <summary>
		/// Sends the message; any failure (no server, refused address, missing file) is thrown.
		/// </summary>
		public void Send()
		{
			using (MailMessage message = new MailMessage(From, To, Subject, MessageText))
			using (SmtpClient client = new SmtpClient(Server, 25))
			{
				if (!string.IsNullOrEmpty(Attachments))
					message.Attachments.Add(new Attachment(Attachments));
				client.Timeout = Timeout * 1000;
				client.DeliveryMethod = SmtpDeliveryMethod.Network;
				if (!string.IsNullOrEmpty(UserName))
					client.Credentials = new NetworkCredential(UserName, Password);
				client.Send(message);
			}
		}
	}
}
