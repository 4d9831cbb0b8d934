// Stand-in for the CAD host's API (not the host itself): plug-in dialogs, their binding of
// controls to attributes, and translations from .ail files.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Tekla.Structures.Dialog
{
    public static class Dialogs
    {
        public static void SetSettings(string settings) { }
    }

    /// <summary>Texts by key from an .ail file: one "key=text" a line, '#' starts a comment.</summary>
    public class Localization
    {
        readonly Dictionary<string, string> texts = new Dictionary<string, string>();

        public string Language { get; set; } = "enu";

        /// <summary>A missing file leaves every key untranslated.</summary>
        public void LoadAilFile(string path)
        {
            if (!File.Exists(path)) return;
            foreach (string line in File.ReadAllLines(path))
            {
                int eq = line.IndexOf('=');
                if (line.TrimStart().StartsWith("#") || eq < 1) continue;
                texts[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim().Replace("\\n", "\n");
            }
        }

        public string GetText(string key)
        {
            string t;
            return key != null && texts.TryGetValue(key, out t) ? t : key;
        }

        /// <summary>Replaces each control's text that is a key by its translation.</summary>
        public void Localize(Control control)
        {
            control.Text = GetText(control.Text);
            foreach (Control c in control.Controls) Localize(c);
        }
    }

    /// <summary>Records which control shows which plug-in attribute.</summary>
    public class StructuresExtender
    {
        internal readonly Dictionary<Control, string> Names = new Dictionary<Control, string>();
        internal readonly Dictionary<Control, string> TypeNames = new Dictionary<Control, string>();
        internal readonly HashSet<Control> Filters = new HashSet<Control>();

        public void SetAttributeName(Control control, string name)
        {
            if (name == null) Names.Remove(control); else Names[control] = name;
        }

        public void SetAttributeTypeName(Control control, string typeName)
        {
            if (typeName == null) TypeNames.Remove(control); else TypeNames[control] = typeName;
        }

        public void SetBindPropertyName(Control control, string propertyName) { }

        public void SetIsFilter(Control control, bool isFilter)
        {
            if (isFilter) Filters.Add(control); else Filters.Remove(control);
        }
    }

    /// <summary>A plug-in's dialog. Apply and Modify take the bound controls' values into the
    /// attributes the host keeps for the plug-in and hand them to the host; Get shows them.</summary>
    public class PluginFormBase : Form
    {
        protected StructuresExtender structuresExtender = new StructuresExtender();

        /// <summary>Texts from the .ail file beside the dialog's assembly.</summary>
        protected Localization Localization { get; private set; }

        public event EventHandler AttributesLoadedFromModel;

        /// <summary>The host's part of Apply ("apply"), Modify ("modify") and Get ("get").</summary>
        internal static Action<PluginFormBase, string> HostCommand;

        internal Dictionary<string, object> Attributes = new Dictionary<string, object>();

        public PluginFormBase()
        {
            ScriptedUser.Start();
            Localization = new Localization();
            // Where the assembly was loaded from (Location may be a shadow copy).
            string location = new Uri(GetType().Assembly.CodeBase).LocalPath;
            Localization.LoadAilFile(Path.ChangeExtension(location, "ail"));
        }

        /// <summary>The dialog's texts are translated before its own Load handlers run.</summary>
        protected override void OnLoad(EventArgs e)
        {
            Localization.Localize(this);
            base.OnLoad(e);
        }

        IEnumerable<KeyValuePair<Control, string>> Bound()
        {
            return structuresExtender.Names.Where(kv => !structuresExtender.Filters.Contains(kv.Key));
        }

        object ControlValue(Control c)
        {
            string type;
            structuresExtender.TypeNames.TryGetValue(c, out type);
            if (c is CheckBox) return ((CheckBox)c).Checked ? 1 : 0;
            if (c is ComboBox) return ((ComboBox)c).SelectedIndex;
            if (type == "Double")
            {
                double d;
                if (double.TryParse(c.Text, NumberStyles.Float, CultureInfo.CurrentCulture, out d)
                    || double.TryParse(c.Text, NumberStyles.Float, CultureInfo.InvariantCulture, out d)) return d;
                return 0.0;
            }
            if (type == "Integer") return int.Parse(c.Text, CultureInfo.CurrentCulture);
            return c.Text;
        }

        internal void ReadControls()
        {
            foreach (var kv in Bound()) Attributes[kv.Value] = ControlValue(kv.Key);
        }

        internal void WriteControls()
        {
            foreach (var kv in Bound())
                if (Attributes.ContainsKey(kv.Value)) SetAttributeValue(kv.Key, Attributes[kv.Value]);
        }

        public void Apply()
        {
            ReadControls();
            if (HostCommand != null) HostCommand(this, "apply");
        }

        public void Modify()
        {
            ReadControls();
            if (HostCommand != null) HostCommand(this, "modify");
        }

        public void Get()
        {
            if (HostCommand != null) HostCommand(this, "get");
            WriteControls();
            if (AttributesLoadedFromModel != null) AttributesLoadedFromModel(this, EventArgs.Empty);
        }

        /// <summary>Turns every attribute's on/off check box over.</summary>
        public void ToggleSelection()
        {
            foreach (CheckBox c in structuresExtender.Filters.OfType<CheckBox>()) c.Checked = !c.Checked;
        }

        /// <summary>The value the dialog shows for the attribute.</summary>
        public T GetAttributeValue<T>(string attributeName)
        {
            foreach (var kv in Bound())
                if (kv.Value == attributeName) return (T)Convert.ChangeType(ControlValue(kv.Key), typeof(T), CultureInfo.CurrentCulture);
            throw new KeyNotFoundException("No attribute " + attributeName + " in the dialog");
        }

        public void SetAttributeValue(Control control, object value)
        {
            if (control is CheckBox) ((CheckBox)control).Checked = Convert.ToInt32(value) != 0;
            else if (control is ComboBox) ((ComboBox)control).SelectedIndex = Convert.ToInt32(value);
            else control.Text = Convert.ToString(value, CultureInfo.CurrentCulture);
        }
    }
}

namespace Tekla.Structures.Dialog.UIControls
{
    /// <summary>The row of OK, Apply, Modify, Get, On/off and Cancel buttons.</summary>
    public class OkApplyModifyGetOnOffCancel : UserControl
    {
        public event EventHandler OkClicked, ApplyClicked, ModifyClicked, GetClicked, OnOffClicked, CancelClicked;

        public OkApplyModifyGetOnOffCancel()
        {
            var row = new FlowLayoutPanel { Dock = DockStyle.Fill };
            Add(row, "OK", () => OkClicked);
            Add(row, "Apply", () => ApplyClicked);
            Add(row, "Modify", () => ModifyClicked);
            Add(row, "Get", () => GetClicked);
            Add(row, "On/off", () => OnOffClicked);
            Add(row, "Cancel", () => CancelClicked);
            Controls.Add(row);
        }

        void Add(FlowLayoutPanel row, string text, Func<EventHandler> handler)
        {
            var b = new Button { Text = text, Name = text.Replace("/", "") + "Button", AutoSize = true };
            b.Click += (s, e) => { EventHandler h = handler(); if (h != null) h(this, e); };
            row.Controls.Add(b);
        }
    }

    /// <summary>The save/load bar; its help settings are kept only.</summary>
    public class SaveLoad : UserControl
    {
        public enum HelpFileTypeEnum { General = 0, ApplicationDefaultHelpFile = 1, CommonDotNetDescriptorAndPropertiesTitleAndTipId = 2 }

        public HelpFileTypeEnum HelpFileType { get; set; }
        public string HelpKeyword { get; set; }
        public string HelpUrl { get; set; }
        public string SaveAsText { get; set; }
        public string UserDefinedHelpFilePath { get; set; }
    }
}
