/*
 * Entry point that records the startup folder in Session, sets the WinForms rendering defaults,
 * then runs FrmMain as the main window.
 */
using System;
using System.Windows.Forms;
using System.Security.Cryptography;
using Yonetim.MerkezData;
using Yonetim.SessionMaganager;

namespace Yonetim
{
    static class Program
    {        
        [STAThread]
        static void Main()
        {
            Session.ApplicationStartupPath = Application.StartupPath;
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new FrmMain());
        }
    }
}
