// Stands in for the head-office SOAP web services (Download, Upload, logAction, lockCustomer, isBlocked) and the update/download web sites.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.IO.Compression;
using System.Net;
using System.Security;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using Mono.Data.Sqlite;

namespace HeadOffice
{
    static class Program
    {
        static string dataDir, wwwDir;
        static SqliteConnection db;

        // HeadOffice.exe [port] [data folder]: the database, the uploaded files and the action log live in the data folder.
        static void Main(string[] args)
        {
            string port = args.Length > 0 ? args[0] : "80";
            dataDir = Path.GetFullPath(args.Length > 1 ? args[1] : "headoffice-data");
            string exeDir = AppDomain.CurrentDomain.BaseDirectory;
            wwwDir = Path.GetFullPath(Path.Combine(exeDir, "..", "..", "..", "www"));
            Directory.CreateDirectory(dataDir);
            string dbPath = Path.Combine(dataDir, "headoffice.db");
            bool seed = !File.Exists(dbPath);
            db = new SqliteConnection("Data Source=" + dbPath);
            db.Open();
            if (seed) Execute(File.ReadAllText(Path.Combine(exeDir, "seed.sql")));

            var listener = new HttpListener();
            listener.Prefixes.Add("http://+:" + port + "/");
            listener.Start();
            Console.WriteLine("Head office listening on port " + port + ", data in " + dataDir);
            while (true)
            {
                var ctx = listener.GetContext();
                try
                {
                    if (ctx.Request.HttpMethod == "POST") Soap(ctx);
                    else StaticFile(ctx);
                }
                catch (Exception e) { Console.WriteLine(e); }
                finally { ctx.Response.Close(); }
            }
        }

        static void StaticFile(HttpListenerContext ctx)
        {
            string file = Path.GetFullPath(Path.Combine(wwwDir, Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath).TrimStart('/')));
            Console.WriteLine("GET " + ctx.Request.Url.AbsolutePath);
            if (!file.StartsWith(wwwDir + Path.DirectorySeparatorChar) || !File.Exists(file)) { ctx.Response.StatusCode = 404; return; }
            byte[] bytes = File.ReadAllBytes(file);
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
        }

        // RPC/encoded call: the Body's first element is the method, its children the arguments in order.
        static void Soap(HttpListenerContext ctx)
        {
            var doc = new XmlDocument();
            doc.Load(ctx.Request.InputStream);
            var body = (XmlElement)doc.GetElementsByTagName("Body", "http://schemas.xmlsoap.org/soap/envelope/")[0];
            XmlElement call = null;
            foreach (XmlNode n in body.ChildNodes) if (n is XmlElement) { call = (XmlElement)n; break; }
            var a = new List<string>();
            foreach (XmlNode n in call.ChildNodes)
            {
                if (!(n is XmlElement)) continue;
                var e = (XmlElement)n;
                a.Add(e.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance") == "true" ? null : e.InnerText);
            }
            Console.WriteLine("POST " + call.LocalName + " (" + string.Join(", ", a.ConvertAll(s => s == null || s.Length < 200 ? s : s.Length + " chars")) + ")");
            string parts;
            try
            {
                switch (call.LocalName)
                {
                    case "DownloadFile": parts = Part("return", "base64Binary", Convert.ToBase64String(DownloadFile(a[1]))); break;
                    case "LoadDocument": parts = Part("return", "boolean", LoadDocument(a[0], Convert.FromBase64String(a[1] ?? ""))); break;
                    case "doLogAction": LogAction(a); parts = ""; break;
                    case "doLockCustomer":
                        string info = a[4];
                        bool ok = LockCustomer(a[0], a[1], a[2], a[3], ref info, a[5]);
                        parts = Part("return", "boolean", ok) + Part("info", "string", info); break;
                    case "doIsBlocked": parts = Part("return", "boolean", Scalar("select count(*) from dbo_TIERS where rtrim(pcf_code)=@p0 and xxx_bloque=1", a[0].Trim()) > 0); break;
                    default: throw new InvalidOperationException("Unknown method " + call.LocalName);
                }
                Reply(ctx, 200, "<tns:" + call.LocalName + "Response xmlns:tns=\"" + call.NamespaceURI + "\">" + parts + "</tns:" + call.LocalName + "Response>");
            }
            catch (Exception e)
            {
                Console.WriteLine(e);
                Reply(ctx, 500, "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" + SecurityElement.Escape(e.Message) + "</faultstring></soap:Fault>");
            }
        }

        static string Part(string name, string type, object value)
        {
            string text = value is bool ? ((bool)value ? "true" : "false") : SecurityElement.Escape(value == null ? "" : value.ToString());
            return "<" + name + " xsi:type=\"xsd:" + type + "\">" + text + "</" + name + ">";
        }

        static void Reply(HttpListenerContext ctx, int status, string content)
        {
            byte[] bytes = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?>" +
                "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:soapenc=\"http://schemas.xmlsoap.org/soap/encoding/\" " +
                "xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\">" +
                "<soap:Body soap:encodingStyle=\"http://schemas.xmlsoap.org/soap/encoding/\">" + content + "</soap:Body></soap:Envelope>");
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = "text/xml; charset=utf-8";
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
        }

        // Runs the query (SQL Server names: the "dbo." schema is dropped) and answers its rows as a gzipped DataSet XML file.
        static byte[] DownloadFile(string sql)
        {
            var ds = new DataSet();
            using (var cmd = new SqliteCommand(Regex.Replace(sql, @"\bdbo\.", "", RegexOptions.IgnoreCase), db))
                new SqliteDataAdapter(cmd).Fill(ds);
            var ms = new MemoryStream();
            using (var gz = new GZipStream(ms, CompressionMode.Compress)) ds.WriteXml(gz);
            return ms.ToArray();
        }

        // Keeps the file under the data folder at the path the terminal names (drive letter dropped).
        static bool LoadDocument(string path, byte[] content)
        {
            var parts = new List<string> { dataDir };
            foreach (string p in Regex.Replace(path, "^[A-Za-z]:", "").Split('\\', '/'))
                if (p != "" && p != "." && p != "..") parts.Add(p);
            string file = Path.Combine(parts.ToArray());
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.WriteAllBytes(file, content);
            return true;
        }

        // codeClient, codeAdresse, imei, codeMetier, action, subAction
        static void LogAction(List<string> a)
        {
            File.AppendAllText(Path.Combine(dataDir, "logaction.log"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\t" + string.Join("\t", a) + Environment.NewLine);
        }

        // ISNOTLOCKED: False when another terminal holds the trade ("*": any trade) of this address, with who in info.
        // LOCK takes the trade's lock for this terminal, UNLOCK frees it; both answer False when another terminal holds it.
        // info comes back as it came when there is no holder to tell.
        static bool LockCustomer(string action, string codeClient, string codeAdresse, string imei, ref string info, string codeMetier)
        {
            codeClient = codeClient.Trim(); codeAdresse = codeAdresse.Trim(); codeMetier = codeMetier.Trim();
            using (var cmd = new SqliteCommand("select imei, date_lock, code_metier from locks where codeclient=@p0 and code_adresse=@p1 and imei<>@p2 and (@p3='*' or code_metier=@p3)", db))
            {
                Add(cmd, codeClient, codeAdresse, imei, codeMetier);
                using (var r = cmd.ExecuteReader())
                    if (r.Read())
                    {
                        info = "terminal " + r.GetString(0) + " depuis " + r.GetString(1) + " (" + r.GetString(2) + ")";
                        return false;
                    }
            }
            if (action == "LOCK")
                Scalar("insert or replace into locks (codeclient, code_adresse, code_metier, imei, date_lock) values (@p0, @p1, @p2, @p3, @p4)",
                    codeClient, codeAdresse, codeMetier, imei, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"));
            else if (action == "UNLOCK")
                Scalar("delete from locks where codeclient=@p0 and code_adresse=@p1 and code_metier=@p2", codeClient, codeAdresse, codeMetier);
            else if (action != "ISNOTLOCKED")
                throw new ArgumentException("Unknown action " + action);
            return true;
        }

        static void Add(SqliteCommand cmd, params object[] values)
        {
            for (int i = 0; i < values.Length; i++) cmd.Parameters.AddWithValue("@p" + i, values[i]);
        }

        static long Scalar(string sql, params object[] values)
        {
            using (var cmd = new SqliteCommand(sql, db))
            {
                Add(cmd, values);
                object o = cmd.ExecuteScalar();
                return o is long ? (long)o : 0;
            }
        }

        static void Execute(string sql)
        {
            using (var cmd = new SqliteCommand(sql, db)) cmd.ExecuteNonQuery();
        }
    }
}
