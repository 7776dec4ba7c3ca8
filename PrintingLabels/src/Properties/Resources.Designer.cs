namespace PrintingLabels.Properties
{
    /// <summary>
    /// The part's resources (Resources.resx): the template selector's button icons (SVG files, blank placeholders).
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;

        internal Resources()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("PrintingLabels.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static byte[] close_x_icon
        {
            get
            {
                object obj = ResourceManager.GetObject("close_x_icon", resourceCulture);
                return ((byte[])(obj));
            }
        }

        internal static byte[] export_icon_white
        {
            get
            {
                object obj = ResourceManager.GetObject("export_icon_white", resourceCulture);
                return ((byte[])(obj));
            }
        }

        internal static byte[] id_card
        {
            get
            {
                object obj = ResourceManager.GetObject("id_card", resourceCulture);
                return ((byte[])(obj));
            }
        }

        internal static byte[] import_icon_white
        {
            get
            {
                object obj = ResourceManager.GetObject("import_icon_white", resourceCulture);
                return ((byte[])(obj));
            }
        }

        internal static byte[] print_preview_icon_white
        {
            get
            {
                object obj = ResourceManager.GetObject("print_preview_icon_white", resourceCulture);
                return ((byte[])(obj));
            }
        }

        internal static byte[] trash_icon_white
        {
            get
            {
                object obj = ResourceManager.GetObject("trash_icon_white", resourceCulture);
                return ((byte[])(obj));
            }
        }
    }
}
