/*
 * Builds a list of Software records from an XML list fetched in the constructor, pairing each
 * published version with the one recorded in the registry under that name. The other methods look
 * entries up by name through find. ToDate compares the two version strings. One DownloadNewVersion
 * overload hands this instance to a new frmList and selects the entry, and the other saves the
 * entry's link to a given path.
 */
using System;
using System.Collections;
using System.IO;
using System.Net;
using System.Xml;
using Microsoft.Win32;

namespace EasyUpdateDll {
    public class EasyUpdate {
        public const string URL_LIST = "http://update.easytm.example/list.xml";
        public const string REG_KEY = @"SOFTWARE\Nadeo\TmTools\";

        public ArrayList listSoft = new ArrayList();
        public string downloadPath = Path.Combine(Path.GetTempPath(), "EasyUpdate_Setup.exe");

        public EasyUpdate() {
            XmlDocument doc = new XmlDocument();
            using (WebClient client = new WebClient()) {
                doc.LoadXml(client.DownloadString(URL_LIST));
            }
            foreach (XmlElement node in doc.SelectNodes("/list/software")) {
                Software s = new Software();
                s.name = node.GetAttribute("name");
                s.author = node.GetAttribute("author");
                s.version = node.GetAttribute("version");
                s.website = node.GetAttribute("website");
                s.link = node.GetAttribute("link");
                s.comment = node.InnerText.Trim();
                // Each comma-separated entry must match a LANGUAGE member exactly after trimming,
                // or Enum.Parse throws; empty entries are dropped.
                foreach (string lg in node.GetAttribute("languages").Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries)) {
                    s.languages.Add(Enum.Parse(typeof(LANGUAGE), lg.Trim()));
                }
                s.myversion = "";
                // OpenSubKey returns null for a missing key, and a key without a Version value
                // also leaves myversion empty.
                using (RegistryKey key = Registry.LocalMachine.OpenSubKey(REG_KEY + s.name)) {
                    if (key != null) s.myversion = Convert.ToString(key.GetValue("Version", ""));
                }
                listSoft.Add(s);
            }
        }

        /// <summary>
        /// Linear search by exact, case-sensitive name; returns -1 when no entry matches.
        /// </summary>
        private int find(string name) {
            for (int i = 0; i < listSoft.Count; i++) {
                if (((Software)listSoft[i]).name == name) return i;
            }
            return -1;
        }

        public bool ToDate(string name) {
            Software s = (Software)listSoft[find(name)];
            return s.version == s.myversion;
        }

        public void DownloadNewVersion(string name) {
            frmList f = new frmList(this);
            f.Show();
            f.selectProg(find(name));
        }

        public void DownloadNewVersion(string name, string path) {
            using (WebClient client = new WebClient()) {
                client.DownloadFile(((Software)listSoft[find(name)]).link, path);
            }
        }
    }
}
