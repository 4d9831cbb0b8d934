using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Tekla.Structures.Datatype;
using Tekla.Structures.Dialog;

namespace DRALAVIK.Utilities.Localization
{
    /// <summary>
    /// This class wraps the translation facilities provided by the Tekla DLL.
    /// The translation strings are looked up in an ail file next to the main assembly.
    /// 
    /// To use: simply call the Translate function on any string before displaying it to the user.
    ///
    /// The home directory is taken to be the one of your main assembly at
    ///   Assembly.GetEntryAssembly().Location 
    /// e.g. TeklaStructures\10.0\Environments\global\CADmenu\bin\VELVAVEX4TS.exe
    /// in this directory your main program lives in at your deployment target.
    /// </summary>

    public static class Translator
    {
        static Tekla.Structures.Dialog.Localization mylocalizer = null; // Singleton!

        static void InfoMsgbox(string text)
        {
            MyMsgbox(text, MessageBoxIcon.Information /* alias Asterisk */);
        }

        static void ErrorMsgbox(string text)
        {
            MyMsgbox(text, MessageBoxIcon.Error /* alias Hand */);
        }

        static void MyMsgbox(string text, MessageBoxIcon icon)
        {
            string caption;

            // Information and Error are the same enum values as Asterisk and Hand, so these cases
            // match the calls from InfoMsgbox and ErrorMsgbox.
            switch (icon)
            {
                case MessageBoxIcon.Hand:
                    caption = "Error";
                    break;
                case MessageBoxIcon.Asterisk:
                    caption = "Information";
                    break;
                case MessageBoxIcon.Exclamation:
                    caption = "Warning";
                    break;
                default:
                    caption = "VELVAVEX4TS";
                    break;
            }
            // I chose to make the MessageBox topmost so its not hidden behind the localized Dialog form
            MessageBox.Show(text, caption, MessageBoxButtons.OK, icon, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification);
        }

        static int InitLocalizerAlreadyCalled = 0;

        // Warning - not threadsafe
        static void InitLocalizer()
        {
            // The flag is set before any loading, so a failed initialization is never retried;
            // later calls fall through to returning keys untranslated or keeping the English
            // fallback.
            if (InitLocalizerAlreadyCalled == 0)
            {
                InitLocalizerAlreadyCalled = 1;
                try
                {
                    try
                    {
                        string pathToAilFile = Assembly.GetEntryAssembly().Location;
                        // The translation file shares the entry assembly's name with the extension
                        // swapped, e.g. VELVAVEX4TS.exe gives VELVAVEX4TS.ail in the same folder.
                        pathToAilFile = System.IO.Path.ChangeExtension(pathToAilFile, "ail");

                        mylocalizer = new Tekla.Structures.Dialog.Localization();
                        mylocalizer.LoadAilFile(pathToAilFile);
                        Tekla.Structures.Dialog.Dialogs.SetSettings(string.Empty); // cryptic but necessary part of the initialization – do not remove this line
                        mylocalizer.Language = (string)Settings.GetValue("language"); // resolves the current language without user intervention.
                    }
                    catch (Exception exception)
                    {
                        // Reaching here with a localizer means the file or the language lookup
                        // failed after construction, so English is forced to keep translations
                        // usable.
                        if (mylocalizer != null) // exception occured, but the localizer object was successfully created.
                        {
                            mylocalizer.Language = "enu";
                            ErrorMsgbox("Tekla.Structures.DRALAVIK.Translator:\n\nLanguage set to enu due to exception: \n\n" + exception.ToString());
                        }
                        else
                            ErrorMsgbox("Tekla.Structures.DRALAVIK.Translator:\n\nNo translation will be performed, because Translator can't be intialized due to exception: \n\n" + exception.ToString());
                        // Pauses only when a debugger is attached; otherwise execution continues
                        // and callers still get text back.
                        if (Debugger.IsAttached)
                            Debugger.Break();
                    }
                }
                catch (Exception exception)
                {
                    ErrorMsgbox(exception.ToString());
                }
            }
        }

        /// <summary>
        /// This just exists to encapsulate the tekla localization facility less tightly
        /// </summary>
        public static String Translate(string str)
        {
            InitLocalizer();

            try
            {
                // A null localizer means construction failed; the key itself is returned so
                // callers always receive displayable text.
                if (mylocalizer != null)
                    return mylocalizer.GetText(str);
                return str;
            }
            catch (Exception exception)
            {
                // Errors during lookup are shown per call rather than thrown, so one bad key
                // cannot break the form being built.
                ErrorMsgbox("Tekla.Structures.DRALAVIK.Translator:\n\n" + exception.ToString());
                // Give back the untranslated key
                return str;
            }
        }

        public static void TranslateForm(Form form)
        {
            InitLocalizer();
            try
            {
                // Without a localizer the form keeps its designer texts.
                if (mylocalizer != null)
                    mylocalizer.Localize(form);
            }
            catch (Exception exception)
            {
                ErrorMsgbox("Tekla.Structures.DRALAVIK.Translator:\n\n" + exception.ToString());
            }
        }
    }
}
