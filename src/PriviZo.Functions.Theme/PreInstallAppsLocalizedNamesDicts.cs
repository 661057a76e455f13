using System.Collections.Generic;

namespace PriviZo.Functions.Theme
{
    public partial class PreInstallAppsLocalizedNamesDicts
    {
        // The localized names of Homer's own theme apps are not in the tree: the dictionaries start empty.
        private void InitDicts()
        {
            enApplicationNamesDict = new Dictionary<string, string>();
            zhApplicationNamesDict = new Dictionary<string, string>();
            twApplicationNamesDict = new Dictionary<string, string>();
        }
    }
}
