namespace StartRemoteControl.My.Resources
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System.ComponentModel;
    using System.Globalization;
    using System.Resources;

    [StandardModule, HideModuleName]
    internal sealed class Resources
    {
        private static System.Resources.ResourceManager _resMgr;
        private static System.Globalization.CultureInfo _resCulture;

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static System.Resources.ResourceManager ResourceManager
        {
            get
            {
                // The manager is built on first access and reused afterwards. It reads resources
                // from this assembly.
                if (ReferenceEquals(_resMgr, null))
                {
                    System.Resources.ResourceManager manager = new System.Resources.ResourceManager("StartRemoteControl.Resources", typeof(StartRemoteControl.My.Resources.Resources).Assembly);
                    _resMgr = manager;
                }
                return _resMgr;
            }
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static System.Globalization.CultureInfo Culture
        {
            get
            {
                // This is null until it is set. Resource lookups given a null culture use the
                // current UI culture.
                return _resCulture;
            }
            set
            {
                _resCulture = value;
            }
        }
    }
}
