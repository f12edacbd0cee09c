/*
 * Sends through Smtp to a local receiver that saves each message as an .eml file, then checks the
 * recipient, the body and the attachment's bytes; the second test expects a failure when no
 * receiver is started.
 */
using System;
using System.IO;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Xunit;

namespace Dratalin.Email.Tests
{
	public class SmtpTests
	{
		// Sent as the program sends: to mail.sender.example on port 25, which the hosts entry of
		// stubs/run.sh maps to this machine.
		static Smtp NewSmtp(string attachment)
		{
			return new Smtp
			{
				Server = "mail.sender.example", UserName = "ticket@sender.example", Password = "secret",
				To = "client@client.example", From = "agence@sender.example",
				Subject = "Rapport", MessageText = "Envoi du rapport", Timeout = 5, Attachments = attachment
			};
		}

		[Fact]
		public void SendDeliversTheMessageWithItsAttachment()
		{
			// Unique temporary names keep runs apart; the finally block stops the receiver and
			// deletes both.
			string folder = Path.Combine(Path.GetTempPath(), "smtp-test-" + Guid.NewGuid().ToString("N"));
			string attachment = Path.Combine(Path.GetTempPath(), "rapport-" + Guid.NewGuid().ToString("N") + ".csv");
			File.WriteAllText(attachment, "No matériel;Bâtiment;\r\nEXT-001;Atelier;\r\n", Encoding.UTF8);
			TcpListener receiver = MailReceiver.Program.Start(25, folder);
			try
			{
				NewSmtp(attachment).Send();

				string eml = File.ReadAllText(Assert.Single(Directory.GetFiles(folder, "*.eml")));
				Assert.Contains("client@client.example", eml);
				Assert.Contains("Envoi du rapport", eml);
				// the attached file travels in base64 after its part's headers
				Match part = Regex.Match(eml, "filename=\"?" + Regex.Escape(Path.GetFileName(attachment)) + "[\\s\\S]*?\\r\\n\\r\\n([A-Za-z0-9+/=\\r\\n]+)");
				Assert.True(part.Success, eml);
				// Convert.FromBase64String ignores the line breaks the regex captured, so the
				// decoded bytes equal the written file, UTF-8 byte order mark included.
				Assert.Equal(File.ReadAllBytes(attachment), Convert.FromBase64String(part.Groups[1].Value));
			}
			finally
			{
				receiver.Stop();
				File.Delete(attachment);
				Directory.Delete(folder, true);
			}
		}

		[Fact]
		public void SendThrowsWhenNoServerAnswers()
		{
			// No receiver is started in this test, so Send throws; any exception type passes.
			Assert.ThrowsAny<Exception>(() => NewSmtp(null).Send());
		}
	}
}
