/*
 * Holds one entry of the update list: its published and installed versions, descriptive fields,
 * and a list of boxed LANGUAGE values that containsLg searches.
 */
using System;
using System.Collections;

namespace EasyUpdateDll {
    public enum LANGUAGE { FR, DE, UK, NL }

    public class Software {
        public string name;
        public string author;
        public string version;
        public string myversion;
        public string comment;
        public string website;
        public string link;
        public ArrayList languages = new ArrayList();

        public bool containsLg(LANGUAGE lg) {
            return languages.Contains(lg);
        }
    }
}
