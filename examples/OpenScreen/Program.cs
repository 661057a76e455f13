using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using PriviZo.Mobile.iPhone;
using PriviZo.Windows.Forms;

namespace OpenScreen
{
    /// <summary>
    /// Does the part of the missing opener of a screen and no more: creates the one
    /// iPhoneInterface and ResourceInterface as the main window does and shows the screen named on
    /// the command line.
    /// </summary>
    internal static class Program
    {
        private static readonly Dictionary<string, Func<iPhoneInterface, ResourceInterface, Form>> Screens = new Dictionary<string, Func<iPhoneInterface, ResourceInterface, Form>>
        {
            { "RssNews", (iphone, resource) => new CalsaDex.Functions.RssNews.RssNews(iphone, resource) },
            // A plug-in of Dlls/ (its .dll.config maps ConnAPI beside it), given the sample export folder.
            { "SymbianImportForm", (iphone, resource) => (Form)Activator.CreateInstance(
                System.Reflection.Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dlls", "SymbianDevice.dll")).GetType("SymbianDevice.SymbianImportForm"),
                Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "stubs", "SampleExport"), resource.Language.CurrentLanguage.LangFile) },
        };

        [STAThread]
        private static int Main(string[] args)
        {
            Func<iPhoneInterface, ResourceInterface, Form> screen;
            if (args.Length != 1 || !Screens.TryGetValue(args[0], out screen))
            {
                Console.Error.WriteLine("usage: OpenScreen.exe NAME, NAME one of: " + string.Join(", ", Screens.Keys));
                return 2;
            }
            ResourceInterface resource = new ResourceInterface(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Language.txt"));
            iPhoneInterface iphone = new iPhoneInterface();
            Application.Run(screen(iphone, resource));
            return 0;
        }
    }
}
