/*
 * Resolves assemblies the runtime cannot find on its own, using a list of allowed names and search
 * directories stored in the registry, and stops start-up when the running Tekla Structures version
 * differs from TS_Version. InitAssemblyLoader runs once: it checks the host version, then attaches
 * AssemblyResolveEventHandler to the current AppDomain's AssemblyResolve event. The handler reads
 * shared search paths from the product key, then version-specific ones from a subkey, and loads
 * the first matching DLL it finds. Registry problems are reported in message boxes, and the
 * handler returns null so that resolution fails normally.
 */
using System;
using System.Collections;

using System.Windows.Forms;
using Tekla.Structures;
using Microsoft.Win32;
using System.IO;

namespace VelveLio
{
    /// <summary>
    /// Raised by CheckTeklaVersion when the host version does not match TS_Version or cannot be
    /// read at all.
    /// </summary>
    public class ExceptionWrongVersion : Exception
    {
        public ExceptionWrongVersion() : base()
        {
        }

        public ExceptionWrongVersion(string message): base(message)
        {
        }

        public ExceptionWrongVersion(string message, System.Exception inner): base(message, inner)
        {
        }
    }

    public static class AssemblyLoader
    {
        /// <summary>
        /// Used both as the prefix the host version must start with and as part of the
        /// version-specific registry subkey name.
        /// </summary>
        public const string TS_Version = "21.0";

        /// <summary>
        /// Returns null for any assembly whose simple name is not in the registry's "Assembly
        /// names" list, so unrelated requests pass through without being loaded.
        /// </summary>
        private static System.Reflection.Assembly AssemblyResolveEventHandler(object sender, ResolveEventArgs args)
        {
            string KeyPath = "Software\\DRALAVIK\\Velvavex4TeklaStructures";
            string KeyPathTS = String.Format("Tekla Structures\\{0}", TS_Version);
            string ValueAssemPath = "Assembly Search Path";
            string ValueAssemNames = "Assembly names";

            RegistryKey rkey = null, root = null;
            try
            {
                rkey = Registry.LocalMachine.OpenSubKey(KeyPath);
                if (rkey == null)
                {
                    MessageBox.Show("Registry key for Velvavex4TS not found");
                    return null;
                }
                object obj = rkey.GetValue(ValueAssemNames);
                // The cast assumes a multi-string registry value; a value of another type throws,
                // and the catch below turns that into a message box and a null result.
                if ((obj == null) || ( ((string[]) obj).Length == 0))
                {
                    MessageBox.Show(String.Format("{0} not found in registriy path \"{1}\"", ValueAssemNames, KeyPath));
                    return null;
                }
                string[] assembliesNames = (string[])obj;

                string AssemblyFullName = new System.Reflection.AssemblyName(args.Name).Name;
                string str = "";
                for(int i=0; i<assembliesNames.Length; i++)
                {
                    str += String.Format("{0}\"{1}\"", Environment.NewLine, assembliesNames[i]);
                }

                string TitleMsg = String.Format("Searching for assembly : \"{0}\"{1}{1}Known Assembly Names are{2}", AssemblyFullName, Environment.NewLine, str);
                string LogMsg;

                bool found = false;
                foreach (string aName in assembliesNames)
                {
                    // ToUpper on both sides makes the match case-insensitive.
                    if (AssemblyFullName.ToUpper().Equals(aName.ToUpper()))
                    {
                        found = true;
                        break;
                    }
                }
                if (!found)
                {
                    // may be other package version should be loaded
                    return null;
                }

                // array list of potential search paths 
                System.Collections.ArrayList searchPathsList = new System.Collections.ArrayList();
                // shared for any Tekla version
                obj = rkey.GetValue("Assembly Search Path");
                // The shared paths are required; without them the handler gives up before reading
                // the version-specific subkey.
                if ((obj == null) || ((string[])obj).Length == 0)
                {
                    MessageBox.Show("Assembly search path (1) not found in registriy");
                    return null;
                }
                string[] paths = ((string[])rkey.GetValue(ValueAssemPath));
                if (0 < paths.Length)
                {
                    LogMsg = "";
                    foreach (string s in paths)
                    {
                        LogMsg += String.Format("{0}\"{1}\"", Environment.NewLine, s);
                        searchPathsList.Add(s);
                    }
                    TitleMsg += String.Format("{0}{0}AssemblyResolveEventHandler - AssemSearchPath (shared only){1}", Environment.NewLine, LogMsg);
                }
                else
                {
                    MessageBox.Show("AssemblyResolveEventHandler - AssemSearchPath (shared only) is empty");
                }

                // then special Tekla assemblies
                root = rkey;
                // The product key is kept in root so both keys can be closed in finally, while
                // rkey moves to the "Tekla Structures\21.0" subkey. If that subkey is missing, the
                // handler only warns and still searches the shared paths.
                rkey = rkey.OpenSubKey(KeyPathTS);
                if (rkey != null)
                {
                    paths = ((string[])rkey.GetValue("Assembly Search Path"));
                    if (paths != null && 0 < paths.Length)
                    {
                        foreach (string s in paths)
                        {
                            searchPathsList.Add(s);
                        }
                    }
                    else
                    {
                        MessageBox.Show("Assembly search path (2) not found in registriy");
                    }
                }
                else
                {
                    MessageBox.Show(String.Format("Registry sub key for Tekla Structures {0} not found ", TS_Version));
                }

                // Shared paths were added first, so a DLL found there wins over one in a
                // version-specific path. Empty strings and directories that do not exist are
                // skipped.
                foreach (object obj2 in searchPathsList)
                {
                    if (obj2 != null)
                    {
                        string spath = (string)obj2;
                        if ((!spath.Equals("")) && (Directory.Exists(spath)))
                        {
                            string fname = Path.Combine(spath, String.Format("{0}.dll", AssemblyFullName));
                            if (File.Exists(fname))
                            {
                                // The first file named "<simple name>.dll" found in the search
                                // order is loaded and returned.
                                System.Reflection.Assembly ass= System.Reflection.Assembly.LoadFrom(fname);
                                return ass;
                            }
                        }
                    }
                }

                MessageBox.Show(String.Format("Known assembly \"{0}\" not found in search paths", AssemblyFullName));
                return null;
            }
            catch(Exception ex)
            {
                MessageBox.Show(ex.ToString());
                return null;
            }
            finally
            {
                // If the subkey could not be opened, rkey is null here and only the product key is
                // closed.
                if (root != null) root.Close();
                if (rkey != null) rkey.Close();
            }
        }

        /// <summary>
        /// Set before the version check runs, so later calls to InitAssemblyLoader do nothing, even
        /// if the first call threw.
        /// </summary>
        private static bool InitDone = false;

        public static void InitAssemblyLoader(string strCatalog)
        {
            if (!InitDone)
            {
                InitDone = true;
                CheckTeklaVersion();
                // The handler is attached only after a successful version check. An
                // ExceptionWrongVersion therefore reaches the caller without the handler ever
                // being registered.
                System.AppDomain currentDomain = System.AppDomain.CurrentDomain;
                currentDomain.AssemblyResolve += new ResolveEventHandler(AssemblyResolveEventHandler);
            }
        }

        /// <summary>
        /// Any failure while reading the version, for example when the host is not running, is
        /// reported as ExceptionWrongVersion.
        /// </summary>
        private static void CheckTeklaVersion()
        {
            try
            {
                string strVersion = Tekla.Structures.TeklaStructuresInfo.GetCurrentProgramVersion();
                // Only the first TS_Version.Length characters are compared, so "21.0" matches any
                // host version string that starts with "21.0". A string shorter than that throws
                // here, and the catch below turns it into ExceptionWrongVersion.
                strVersion = strVersion.Substring(0, TS_Version.Length);
                if (!strVersion.Equals(TS_Version))
                {
                    throw new ExceptionWrongVersion(String.Format("Assembly compiled for Tekla Structures {0}, but used Tekla Structures version is: {1} - Progra will be aborted", TS_Version, strVersion));
                }
            }
            catch (ExceptionWrongVersion)
            {
                // Rethrown unchanged so that the mismatch message is not replaced by the generic
                // one below.
                throw;
            }
            catch (Exception)
            {
                throw new ExceptionWrongVersion(String.Format("Assembly compiled for Tekla Structures {0}, but this version seems to be not running - Program will be aborted", TS_Version));
            }

        }      
    }
}
