/*
 * Starts a remote-assistance executable, first clearing any running copies of it and optionally
 * stopping its Windows service. It looks for running instances under three name variants, asks
 * before killing them, and returns if the user cancels. It then asks before stopping the
 * TeamViewer service and continues either way. It picks the executable path from a branding that
 * depends on which file sits beside the program, and tries fixed folders in turn. Any launch
 * failure shows a message, and for DALNERIA it also offers to open the vendor website through
 * ShellExecute.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Diagnostics;
using System.ServiceProcess;
using System.Runtime.InteropServices;

namespace Lanceur_Tele_Assistance
{
    static class Program
    {
        /// <summary>
        /// A zero hwnd means no owner window; the returned code is not examined by the caller.
        /// </summary>
        [DllImport("shell32.dll")]
        static extern int ShellExecute(Int32 hwnd, String lpOperation, String lpFile, String lpParameters, String lpDirectory, Int32 nShowCmd);


        /// <summary>
        /// Point d'entrée principal de l'application.
        /// </summary>
        [STAThread]
        static void Main()
        {
            // These must run before any window is created, so they precede the message boxes shown
            // during the launch.
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            lancerTeleassistance("Teamviewer");
        }

        static String getNomApplication()
        {
            // The presence of this file alone selects the TELTAREX branding for the launch paths
            // and the error handling.
            if (System.IO.File.Exists(Application.StartupPath + "/Tele_Assistance_Teltarex.exe")) return "TELTAREX";
            else return "DALNERIA";
        }
 
        static void SiteDALNERIA()
        { 
            int iResult = ShellExecute(0, "Open", "http://www.editeur-logiciel.example", "\0", "\0", 1);

        }
            
        /// <summary>
        /// Main passes only "Teamviewer", so the branded path search below is the branch that runs.
        /// </summary>
        static void lancerTeleassistance(String processTeleAssistance)
        {
            // The branding is read before the try block so the catch handler can pick the matching
            // error message.
            String NomApplication = getNomApplication();


            try
                {

                    //*************** REcupération de toutes les instances de processTeleAssistance**************************                   
                    Process[] processes = Process.GetProcessesByName(processTeleAssistance);
                    //si la taille est à 0 , c’est que l’utilisateur a une version de teamviewer en 64 bit
                    if (processes.Count() == 0)
                        processes = Process.GetProcessesByName(processTeleAssistance + " (32 bits)");                
                    // Lookups stop at the first name variant that matches: if only "Teamviewer (64
                    // bits)" is running, the plain and 32-bit lookups return empty and the third
                    // finds it. The "else return" below binds to the OK/Cancel prompt, so Cancel
                    // ends the method without launching anything.
                    if (processes.Count() == 0)
                        processes = Process.GetProcessesByName(processTeleAssistance + " (64 bits)");


                    //***************** S'il y a d'autres instances de TeleAssistance********************
                    if (processes.Count() > 0)
                        if (DialogResult.OK == MessageBox.Show("D'autres instances de " + processTeleAssistance + " sont en cours d'execution, celles -ci vont être fermées?", "", MessageBoxButtons.OKCancel))
                            for (int i = 0; i <= processes.Count() - 1; i++)
                                processes[i].Kill();
                        else return;

                    //*************************** Arret du service TeleAssistance *****************************
                    processes = Process.GetProcessesByName("TeamViewer_Service");
                    // Unlike the instance prompt, cancelling here does not abort; the launch still
                    // goes ahead with the service running.
                    if (processes.Count() > 0)
                    {
                        ServiceController myServiceController = new ServiceController();
                        // Stop is requested but not waited on, so the launch may begin while the
                        // service is still shutting down.
                        myServiceController.ServiceName = "TeamViewer";
                        if (DialogResult.OK == MessageBox.Show("Le Service de " + processTeleAssistance + " est en cours d'execution, celles -ci va être fermée", "", MessageBoxButtons.OKCancel))
                            myServiceController.Stop();
                    }



                    Process p = new Process();
                    // def : on selectionne l'appli Teltarex ou Dalneria avant
                    if (processTeleAssistance == "Teamviewer")
                    {
                        string FileName;
                        // The TELTAREX search order is the startup folder, then c:/teltarex, then
                        // the Dalneria executable in that same folder.
                        if (NomApplication == "TELTAREX")
                        {
                            FileName = Application.StartupPath + "/Tele_Assistance_Teltarex.exe";
                            if (!System.IO.File.Exists(FileName))
                            {
                                FileName = "c:/teltarex/Tele_Assistance_Teltarex.exe";
                            }
                            // If no TELTAREX copy exists, the Dalneria executable in the same
                            // folder is used. The last candidate is assigned even if it is also
                            // missing, and Start then throws.
                            if (!System.IO.File.Exists(FileName))
                            {
                                FileName = "c:/teltarex/Tele_Assistance_Dalneria.exe";
                            }
                        }
                        else
                        {
                            // The DALNERIA search tries the startup folder, then three fixed
                            // folders in order. The last one is assigned even if it is missing,
                            // which makes Start throw.
                            FileName = Application.StartupPath + "/Tele_Assistance_Dalneria.exe";
                            if (!System.IO.File.Exists(FileName))
                            {
                                FileName = "c:/TransCAM/Tele_Assistance_Dalneria.exe";
                            }
                            if (!System.IO.File.Exists(FileName))
                            {
                                FileName = "c:/IxraNix/Tele_Assistance_Dalneria.exe";
                            }
                            if (!System.IO.File.Exists(FileName))
                            {
                                FileName = "c:/AG2035/Tele_Assistance_Dalneria.exe";
                            }
                        }
                        p.StartInfo.FileName = FileName;
                    }
                    else
                    {
                        // Any other name maps to "<name>.exe" in the startup folder, with no
                        // fallback folders.
                        p.StartInfo.FileName = Application.StartupPath + "/" + processTeleAssistance + ".exe";
                    }


                    p.StartInfo.Arguments = "";
                    p.EnableRaisingEvents = false;
                    // Start returning false is handled here, while a missing executable raises an
                    // exception and ends up in the catch below.
                    if (p.Start() == false)
                    {
                        // The failure text follows the branding, and only DALNERIA asks whether to
                        // open its website.
                        if (NomApplication == "TELTAREX")
                            MessageBox.Show("Impossible de Lancer la Teleassistance");
                        else 
                            if (MessageBox.Show("Impossible de Lancer la Teleassistance, veuillez la télécharger sur le site Web de DALNERIA\nVoulez vous ouvrir le Site Web ?", "Lancement Impossible", MessageBoxButtons.YesNo) == DialogResult.Yes)
                            SiteDALNERIA();
                    }

            }
            catch (Exception)
            {
                
                // The TELTAREX variant shows a plain message on any exception. Only DALNERIA offers to
                // open the website, matching the explicit failure branch above.
                if (NomApplication == "TELTAREX")
                {
                    MessageBox.Show("Impossible de Lancer la Teleassistance");
                }
                else
                    if (MessageBox.Show("Impossible de Lancer la Teleassistance, veuillez la télécharger sur le site Web de DALNERIA\nVoulez vous ouvrir le Site Web ?", "Lancement Impossible", MessageBoxButtons.YesNo) == DialogResult.Yes) 
                        SiteDALNERIA();
             }
         }
    }
}
