using System;
using System.Diagnostics;

namespace Zennelia.Network
{
    /// <summary>
    /// Stellt Attribute eines Programms bereit. 
    /// </summary>
    class ProcessInfo
    {
            /// <summary>
            /// Liefert eine Instanz zu einem vorhandenem laufenden Prozess im Netzwerk mit dem Hostnamen und der ProzessID.
            /// </summary>
            /// <param name="hostname">Computername</param>
            /// <param name="processID">ProzessID</param>
            /// <returns>Gibt die Prozessinstanz zurück oder im Fehlerfall null, </returns>
            public static Process GetProcess(string hostname, int processID)
            {
                    try
                    {
                            return System.Diagnostics.Process.GetProcessById(processID, hostname);
                    }
                    catch (ArgumentException)
                    {
                            return null;
                    }
            }

            /// <summary>
            /// Liefert eine Instanz zu einem vorhandenem laufenden Prozess im Netzwerk mit dem Hostnamen und dem Prozessnamen.
            /// </summary>
            /// <param name="hostname">Computername</param>
            /// <param name="processName">Prozessname</param>
            /// <returns>Gibt die Prozessinstanz zurück oder im Fehlerfall null, </returns>
            public static Process GetProcess(string hostname, string processName)
            {
                    Process[] processList = System.Diagnostics.Process.GetProcessesByName(processName, hostname);
                    if (processList.Length == 0)
                            return null;

                    return processList[0];
            }

            /// <summary>
            /// Prüft ob der Prozess im Netzwerk mit dem Hostnamen und der ProzessID noch lebt.
            /// </summary>
            /// <param name="hostname">Computername</param>
            /// <param name="processID">ProzessID</param>
            /// <returns>Gibt false wenn der Prozess, sonst True wenn er noch läuft.</returns>
            public static bool IsProcessAlive(string hostname, int processID)
            {
                Process processInfo = GetProcess(hostname, processID);
                return (processInfo != null);
            }

            /// <summary>
            /// Prüft ob der Prozess im Netzwerk mit dem Hostnamen und  Prozessnamen noch lebt.
            /// </summary>
            /// <param name="hostname">Computername</param>
            /// <param name="processName">Prozessname</param>
            /// <returns>Gibt false wenn der Prozess, sonst True wenn er noch läuft.</returns>
            public static bool IsProcessAlive(string hostname, string processName)
            {
                Process processInfo = GetProcess(hostname, processName);
                return (processInfo != null);
            }

            /// <summary>
            /// Liefert die CPU-Nutzung im Netzwerk des Systems von Prozessen mit dem Hostnamen und dem Prozessnamen.
            /// </summary>
            /// <param name="hostname">Computername</param>
            /// <param name="processName">Prozessname</param>
            /// <returns>Liefert die CPU-Nutzung im Netzwerk des Systems von Prozessen mit angegebenem Hostnamen und dem Prozessnamen.</returns>
            public static string GetProcessCPU(string hostname, string processName)
            {
                string value = "";

                // Eine neue Instanz des PerformanceCounter Objektes erzeugen.
                PerformanceCounter performanceCounter = new PerformanceCounter();

                // Kategorienamen setzen.
                performanceCounter.CategoryName = "Process";

                // Namen des Performance-Zählers setzen.
                performanceCounter.CounterName = "% Processor Time";

                // Instanzen des Performance-Zählers definieren.
                performanceCounter.InstanceName = processName;
                
                performanceCounter.MachineName = hostname;
                // Performance-Wert lesen.
                try
                {
                    performanceCounter.NextValue();
                    System.Threading.Thread.Sleep(1000);
                    value = performanceCounter.NextValue().ToString();
                }
                catch
                {
                    value = "Error";
                }
                return value;
            }

            /// <summary>
            /// Liefert die RAM-Nutzung im Netzwerk des Systems von Prozessen mit dem Hostnamen und dem Prozessnamen.
            /// </summary>
            /// <param name="hostname">Computername</param>
            /// <param name="processName">Prozessname</param>
            /// <returns>Liefert die RAM-Nutzung im Netzwerk des Systems von Prozessen mit angegebenem Hostnamen und dem Prozessnamen.</returns>
            public static string GetProcessRAM(string hostname, string processName)
            {
                Process process = ProcessInfo.GetProcess(hostname, processName);
                if (process == null)
                    return "Error";

                return process.PagedMemorySize64.ToString();
            }

    }
}
