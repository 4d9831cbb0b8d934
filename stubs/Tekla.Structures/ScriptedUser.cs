// Stand-in for the CAD host (not the host itself): with no user at the keyboard (standard input
// redirected, as in scripts and tests) the host answers message boxes itself: it prints their
// caption and text to standard output and presses their default button, so no run waits on one.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

namespace Tekla.Structures
{
    internal static class ScriptedUser
    {
        static Thread watcher;

        /// <summary>Starts with the host: when the program first uses the host's API (or a Model or
        /// dialog is made).</summary>
        [System.Runtime.CompilerServices.ModuleInitializer]
        internal static void Start()
        {
            if (watcher != null || !Console.IsInputRedirected) return;
            watcher = new Thread(Watch) { IsBackground = true, Name = "ScriptedUser" };
            watcher.Start();
        }

        static void Watch()
        {
            const BindingFlags Private = BindingFlags.NonPublic | BindingFlags.Instance;
            var answered = new HashSet<Form>();
            while (true)
            {
                Thread.Sleep(100);
                Form[] forms;
                try { forms = Application.OpenForms.Cast<Form>().ToArray(); }
                catch (InvalidOperationException) { continue; }
                foreach (Form box in forms.Where(f => f.GetType().Name == "MessageBoxForm" && f.IsHandleCreated && answered.Add(f)))
                {
                    box.BeginInvoke((MethodInvoker)delegate
                    {
                        Type t = box.GetType();
                        Console.WriteLine("[" + box.Text + "] " + t.GetField("msgbox_text", Private).GetValue(box));
                        var buttons = (Button[])t.GetField("buttons", Private).GetValue(box);
                        int index = (int)t.GetField("msgbox_default", Private).GetValue(box) / 256;
                        buttons[Math.Min(index, buttons.Count(b => b != null) - 1)].PerformClick();
                    });
                }
            }
        }
    }
}

namespace System.Runtime.CompilerServices
{
    [AttributeUsage(AttributeTargets.Method)]
    internal sealed class ModuleInitializerAttribute : Attribute { }
}
