// Stands in for WmAutoUpdate.Updater (the outside auto-update library): reads <update><version/><url/></update> at a URL.
using System;
using System.Net;
using System.Reflection;
using System.Windows.Forms;
using System.Xml;

namespace WmAutoUpdate
{
    public class Updater
    {
        private readonly string url;

        public Updater(string url) { this.url = url; }

        // True when the update file names a newer version than the running program's; the user is told.
        // When the file cannot be had or read, the program goes on as it is.
        public bool CheckForNewVersion()
        {
            Version current = (Assembly.GetEntryAssembly() ?? Assembly.GetCallingAssembly()).GetName().Version;
            XmlDocument doc = new XmlDocument();
            try
            {
                using (WebClient client = new WebClient())
                    doc.LoadXml(client.DownloadString(url));
            }
            catch (Exception ex) when (ex is WebException || ex is XmlException)
            {
                return false;
            }
            if (!Version.TryParse(doc.SelectSingleNode("/update/version")?.InnerText.Trim() ?? "", out Version latest) || latest <= current)
                return false;
            MessageBox.Show("Une nouvelle version (" + latest + ") est disponible :\r\n" + doc.SelectSingleNode("/update/url")?.InnerText.Trim(),
                "Mise à jour", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);
            return true;
        }
    }
}
