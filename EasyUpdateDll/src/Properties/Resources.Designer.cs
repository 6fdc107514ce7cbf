namespace EasyUpdateDll.Properties {
    internal class Resources {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) {
                    resourceMan = new global::System.Resources.ResourceManager("EasyUpdateDll.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static global::System.Drawing.Bitmap flag_fr {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("flag_fr", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap flag_de {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("flag_de", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap flag_uk {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("flag_uk", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap flag_nl {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("flag_nl", resourceCulture); }
        }
    }
}
