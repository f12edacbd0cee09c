// Stands in for the SMTP server at mail.sender.example: accepts every message and keeps it as a .eml file.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace MailReceiver
{
	public static class Program
	{
		/// <summary>Usage: MailReceiver [port (25)] [folder (MailReceiver in the temp folder)].</summary>
		public static void Main(string[] args)
		{
			int port = args.Length > 0 ? int.Parse(args[0]) : 25;
			string folder = args.Length > 1 ? args[1] : Path.Combine(Path.GetTempPath(), "MailReceiver");
			TcpListener listener = Start(port, folder);
			Console.WriteLine("Listening on 127.0.0.1:" + ((IPEndPoint)listener.LocalEndpoint).Port + ", messages in " + folder);
			Thread.Sleep(Timeout.Infinite);
		}

		/// <summary>Listens on 127.0.0.1 (port 0 picks a free one) and serves each client on its own thread.</summary>
		public static TcpListener Start(int port, string folder)
		{
			Directory.CreateDirectory(folder);
			TcpListener listener = new TcpListener(IPAddress.Loopback, port);
			listener.Start();
			Thread accept = new Thread(() =>
			{
				while (true)
				{
					TcpClient client;
					try { client = listener.AcceptTcpClient(); }
					catch (Exception) { return; }
					Thread session = new Thread(() => Serve(client, folder));
					session.IsBackground = true;
					session.Start();
				}
			});
			accept.IsBackground = true;
			accept.Start();
			return listener;
		}

		static void Serve(TcpClient client, string folder)
		{
			using (client)
			using (NetworkStream stream = client.GetStream())
			{
				// Latin-1 reads and writes each byte as it is, so 8-bit content is kept unchanged
				Encoding bytes = Encoding.GetEncoding(28591);
				StreamReader reader = new StreamReader(stream, bytes);
				StreamWriter writer = new StreamWriter(stream, bytes) { NewLine = "\r\n", AutoFlush = true };
				string from = null, to = "";
				writer.WriteLine("220 localhost SMTP ready");
				try
				{
					string line;
					while ((line = reader.ReadLine()) != null)
					{
						string verb = line.Split(' ')[0].ToUpperInvariant();
						string arg = line.Length > verb.Length ? line.Substring(verb.Length + 1) : "";
						switch (verb)
						{
							case "EHLO":
								writer.WriteLine("250-localhost");
								writer.WriteLine("250-AUTH LOGIN PLAIN");
								writer.WriteLine("250 8BITMIME");
								break;
							case "HELO":
								writer.WriteLine("250 localhost");
								break;
							case "AUTH":
								string[] parts = arg.Split(' ');
								if (parts[0].ToUpperInvariant() == "LOGIN")
								{
									// user name, then password, each in base64; both accepted as they come
									if (parts.Length < 2) { writer.WriteLine("334 VXNlcm5hbWU6"); reader.ReadLine(); }
									writer.WriteLine("334 UGFzc3dvcmQ6");
									reader.ReadLine();
								}
								else if (parts.Length < 2)
								{
									writer.WriteLine("334 ");
									reader.ReadLine();
								}
								// Every AUTH gets 235 whatever was sent, so any user name and
								// password pass, where an SMTP server that checks credentials
								// answers 535 to a wrong pair.
								writer.WriteLine("235 Authentication successful");
								break;
							case "MAIL":
								from = arg; to = "";
								writer.WriteLine("250 OK");
								break;
							case "RCPT":
								if (from == null) { writer.WriteLine("503 MAIL first"); break; }
								to += arg + " ";
								writer.WriteLine("250 OK");
								break;
							case "DATA":
								if (to == "") { writer.WriteLine("503 RCPT first"); break; }
								writer.WriteLine("354 End data with <CR><LF>.<CR><LF>");
								StringBuilder message = new StringBuilder();
								while ((line = reader.ReadLine()) != null && line != ".")
									message.Append(line.StartsWith(".") ? line.Substring(1) : line).Append("\r\n");
								string file = Path.Combine(folder, DateTime.Now.ToString("yyyyMMdd-HHmmss-") + Guid.NewGuid().ToString("N") + ".eml");
								File.WriteAllText(file, message.ToString(), bytes);
								Console.WriteLine(from + " -> " + to + ": " + file);
								from = null; to = "";
								writer.WriteLine("250 OK stored");
								break;
							case "RSET":
								from = null; to = "";
								writer.WriteLine("250 OK");
								break;
							case "NOOP":
								writer.WriteLine("250 OK");
								break;
							case "QUIT":
								writer.WriteLine("221 Bye");
								return;
							default:
								writer.WriteLine("502 Command not implemented");
								break;
						}
					}
				}
				catch (IOException) { }
			}
		}
	}
}
