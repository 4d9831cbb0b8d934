// Stand-in for the CAD host's API (not the host itself): the plug-in attributes and base class,
// and PluginRunner, which does the host's part of Component.Insert.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using Tekla.Structures.Geometry3d;
using Tekla.Structures.Model;

namespace Tekla.Structures.Plugins
{
    [AttributeUsage(AttributeTargets.Class)]
    public class PluginAttribute : Attribute
    {
        public string Name { get; private set; }
        public PluginAttribute(string name) { Name = name; }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public class PluginUserInterfaceAttribute : Attribute
    {
        public string Description { get; private set; }
        public PluginUserInterfaceAttribute(string description) { Description = description; }
    }

    [AttributeUsage(AttributeTargets.Field)]
    public class StructuresFieldAttribute : Attribute
    {
        public string AttributeName { get; private set; }
        public StructuresFieldAttribute(string attributeName) { AttributeName = attributeName; }
    }

    public abstract class PluginBase
    {
        /// <summary>The value an unset Integer or Double attribute holds.</summary>
        internal const int DefaultInt = int.MinValue;

        public class InputDefinition
        {
            readonly object input;
            /// <summary>
            /// Only a Point input can be made here, while the host's InputDefinition also takes
            /// other inputs, such as an object's identifier or a pair of points.
            /// </summary>
            public InputDefinition(Point point) { input = point; }
            public object GetInput() { return input; }
        }

        public abstract List<InputDefinition> DefineInput();
        public abstract bool Run(List<InputDefinition> Input);

        public static bool IsDefaultValue(string value) { return value == ""; }
        public static bool IsDefaultValue(int value) { return value == DefaultInt; }
        public static bool IsDefaultValue(double value) { return value == DefaultInt; }
    }

    /// <summary>Finds the [Plugin(name)] class (in the loaded assemblies, else in the DLLs beside the
    /// program and in the folders of $HOST_PLUGIN_PATH), fills its data object from the component's
    /// attributes, and runs it in the component's frame.</summary>
    internal static class PluginRunner
    {
        static bool scanned;

        internal static Type Find(string name)
        {
            Type t = Search(AppDomain.CurrentDomain.GetAssemblies(), name);
            if (t != null || scanned) return t;
            scanned = true;
            var folders = new List<string> { AppDomain.CurrentDomain.BaseDirectory };
            folders.AddRange((Environment.GetEnvironmentVariable("HOST_PLUGIN_PATH") ?? "").Split(new[] { Path.PathSeparator }, StringSplitOptions.RemoveEmptyEntries));
            foreach (string dll in folders.Where(Directory.Exists).SelectMany(f => Directory.GetFiles(f, "*.dll")))
            {
                try { Assembly.LoadFrom(dll); } catch (BadImageFormatException) { } catch (FileLoadException) { }
            }
            return Search(AppDomain.CurrentDomain.GetAssemblies(), name);
        }

        static Type Search(IEnumerable<Assembly> assemblies, string name)
        {
            foreach (Assembly a in assemblies)
            {
                Type[] types;
                try { types = a.GetTypes(); }
                catch (ReflectionTypeLoadException e) { types = e.Types.Where(x => x != null).ToArray(); }
                catch (Exception) { continue; }
                foreach (Type t in types)
                {
                    var p = (PluginAttribute)Attribute.GetCustomAttribute(t, typeof(PluginAttribute), false);
                    if (p != null && p.Name == name && typeof(PluginBase).IsAssignableFrom(t)) return t;
                }
            }
            return null;
        }

        /// <summary>Unset fields get "" or the Integer/Double sentinel that IsDefaultValue recognises.</summary>
        internal static object FillData(Type dataType, IDictionary<string, object> attributes)
        {
            object data = Activator.CreateInstance(dataType);
            foreach (FieldInfo f in dataType.GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                var a = (StructuresFieldAttribute)Attribute.GetCustomAttribute(f, typeof(StructuresFieldAttribute));
                if (a == null) continue;
                object v;
                if (attributes.TryGetValue(a.AttributeName, out v) && v != null)
                    f.SetValue(data, Convert.ChangeType(v, f.FieldType, CultureInfo.InvariantCulture));
                else if (f.FieldType == typeof(string)) f.SetValue(data, "");
                else if (f.FieldType == typeof(int)) f.SetValue(data, PluginBase.DefaultInt);
                else if (f.FieldType == typeof(double)) f.SetValue(data, (double)PluginBase.DefaultInt);
            }
            return data;
        }

        /// <summary>Runs the component's plug-in; false (with the reason printed) when it can't be
        /// found or its run fails.</summary>
        internal static bool Run(Component component)
        {
            Type t = Find(component.Name);
            if (t == null)
            {
                Console.Error.WriteLine("Plug-in \"" + component.Name + "\" not found");
                return false;
            }
            Matrix plane = ModelStore.Plane;
            int owner = ModelStore.Owner;
            ModelStore.Plane = component.Frame;
            ModelStore.Owner = component.Id;
            try
            {
                ConstructorInfo ctor = t.GetConstructors().First(c => c.GetParameters().Length == 1);
                object data = FillData(ctor.GetParameters()[0].ParameterType, component.Attributes);
                var plugin = (PluginBase)ctor.Invoke(new[] { data });
                // The plug-in's DefineInput is never called in this stub. Every run gets a single
                // input, the point at the origin of the component's frame, where the host would
                // pass the input that DefineInput asked the user to pick.
                return plugin.Run(new List<PluginBase.InputDefinition> { new PluginBase.InputDefinition(new Point(0, 0, 0)) });
            }
            catch (Exception e)
            {
                while (e is TargetInvocationException && e.InnerException != null) e = e.InnerException;
                Console.Error.WriteLine("Plug-in \"" + component.Name + "\" failed: " + e.Message);
                return false;
            }
            finally
            {
                ModelStore.Plane = plane;
                ModelStore.Owner = owner;
            }
        }
    }
}
