namespace RemoteSetting.Properties
{
    using System.Drawing;
    using System.Resources;

    /// <summary>
    /// The images of the tool strip and the setting labels, read from Resources.resx.
    /// </summary>
    internal static class Resources
    {
        private static ResourceManager resourceMan;

        internal static ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new ResourceManager("RemoteSetting.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        internal static Bitmap _01 { get { return (Bitmap)ResourceManager.GetObject("_01"); } }
        internal static Bitmap _02 { get { return (Bitmap)ResourceManager.GetObject("_02"); } }
        internal static Bitmap _03 { get { return (Bitmap)ResourceManager.GetObject("_03"); } }
        internal static Bitmap _05 { get { return (Bitmap)ResourceManager.GetObject("_05"); } }
        internal static Bitmap question { get { return (Bitmap)ResourceManager.GetObject("question"); } }
    }
}
