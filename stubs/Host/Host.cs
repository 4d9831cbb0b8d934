// Host example: stands in for the CAD host starting a plug-in (not the host itself).
//   Host run <plug-in name> [attr=value ...]   asks for the input point, inserts the component,
//                                              commits the model and prints what was created
//   Host dialog <plug-in name>                 opens the plug-in's dialog; its OK/Apply insert the
//                                              plug-in with the dialog's values at an asked point,
//                                              Modify rebuilds the last one, Get reads it back
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Tekla.Structures.Dialog;
using Tekla.Structures.Model;
using Tekla.Structures.Model.UI;
using Tekla.Structures.Plugins;

namespace Host
{
    static class Program
    {
        [STAThread]
        static int Main(string[] args)
        {
            if (args.Length < 2 || (args[0] != "run" && args[0] != "dialog"))
            {
                Console.Error.WriteLine("usage: Host run <plug-in name> [attr=value ...] | Host dialog <plug-in name>");
                return 2;
            }
            return args[0] == "run" ? RunPlugin(args[1], args.Skip(2)) : OpenDialog(args[1]);
        }

        static int RunPlugin(string name, IEnumerable<string> assignments)
        {
            var attributes = new Dictionary<string, object>();
            foreach (string a in assignments)
            {
                string[] kv = a.Split(new[] { '=' }, 2);
                attributes[kv[0]] = kv.Length > 1 ? kv[1] : "";
            }
            return Insert(name, attributes, new Picker().PickPoint("Pick insert position")) != null ? 0 : 1;
        }

        /// <summary>Inserts the component, commits and prints the objects it created.</summary>
        static Component Insert(string name, Dictionary<string, object> attributes, Tekla.Structures.Geometry3d.Point point)
        {
            var component = new Component { Name = name, Number = -100000 };
            foreach (var kv in attributes) component.Attributes[kv.Key] = kv.Value;
            var input = new ComponentInput();
            input.AddOneInputPosition(point);
            component.SetComponentInput(input);
            int before = ModelStore.Objects.Count == 0 ? 0 : ModelStore.Objects.Max(o => o.Id);
            bool inserted = component.Insert();
            new Model().CommitChanges();
            Console.WriteLine(inserted ? "Inserted " + name + ":" : name + " not inserted");
            foreach (ModelObject o in ModelStore.Objects.Where(o => o.Id > before).OrderBy(o => o.Id))
                Console.WriteLine(ModelStore.Line(o));
            return inserted ? component : null;
        }

        static int OpenDialog(string name)
        {
            Type plugin = PluginRunner.Find(name);
            if (plugin == null)
            {
                Console.Error.WriteLine("Plug-in \"" + name + "\" not found");
                return 1;
            }
            var ui = (PluginUserInterfaceAttribute)Attribute.GetCustomAttribute(plugin, typeof(PluginUserInterfaceAttribute));
            Type formType = ui == null ? null : AppDomain.CurrentDomain.GetAssemblies()
                .Select(a => a.GetType(ui.Description)).FirstOrDefault(t => t != null);
            if (formType == null)
            {
                Console.Error.WriteLine("Dialog of \"" + name + "\" not found");
                return 1;
            }
            Component last = null;
            // In this stub, Get reads back the last component this dialog inserted rather than a
            // selected one, and Modify deletes that last component and inserts it again at its old
            // point. In Tekla Structures, Get and Modify act on the component selected in the
            // model.
            PluginFormBase.HostCommand = (form, command) =>
            {
                if (command == "get")
                {
                    if (last != null) form.Attributes = new Dictionary<string, object>(last.Attributes);
                    return;
                }
                var point = command == "modify" && last != null ? last.Input.Position : new Picker().PickPoint("Pick insert position");
                if (command == "modify" && last != null) last.Delete();
                last = Insert(name, form.Attributes, point) ?? last;
            };
            Application.EnableVisualStyles();
            Application.Run((Form)Activator.CreateInstance(formType));
            return 0;
        }
    }
}
