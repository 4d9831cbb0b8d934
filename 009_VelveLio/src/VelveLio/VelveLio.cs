/*
 * Places up to 24 catalogue parts into a Tekla model around one point that the user picks.
 * DefineInput asks for the point. Run stores it in _PickedOrigin and then goes through slots P01
 * to P24 of the plugin data in order, calling CreateDralavikPart for each slot that has a part
 * number. That method finds the component class for the part number, inserts the component at the
 * global origin with attributes taken from the slot, turns it as the slot asks, and moves it to
 * the picked point plus the slot's offset. Failures are reported in message boxes and are not
 * returned to the caller.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;

using Tekla.Structures;
using Tekla.Structures.Model;
using Tekla.Structures.Model.UI;
using Tekla.Structures.Geometry3d;
using Tekla.Structures.Plugins;


namespace VelveLio
{
    /// <summary>
    /// The PluginUserInterface attribute names the dialog that fills the PluginData passed to the
    /// constructor.
    /// </summary>
    [Plugin("VelveLio")]
    [PluginUserInterface("VelveLio.SupportDatadialog")]
    public class VelveLio : PluginBase
    {
        private Model _Model;

        private Model Model
        {
            get
            {
                return _Model;
            }
            set
            {
                _Model = value;
            }
        }

        /// <summary>
        /// Holds the point picked in DefineInput. Run sets it before any part is created, and
        /// CreateDralavikPart reads it for the final move, so that method depends on Run having set
        /// it first.
        /// </summary>
        private Point _PickedOrigin = new Point(0, 0, 0);

        /// <summary>
        /// Holds the per-slot values (part number, dimensions, material, offsets, flags) and the
        /// shared Catalog and PipeDiameter values that every created part reads.
        /// </summary>
        private PluginData _Data;

        private PluginData Data
        {
            get
            {
                return _Data;
            }
            set
            {
                _Data = value;
            }
        }

        /// <summary>
        /// The assembly loader is set up with the catalogue before anything else happens, so later
        /// catalogue lookups in CreateDralavikPart run after it.
        /// </summary>
        public VelveLio(PluginData data)
        {
            AssemblyLoader.InitAssemblyLoader(data.Catalog);
            Model = new Model();
            Data = data;
        }

        /// <summary>
        /// Returns a list with exactly one point input, and Run reads that point as Input[0].
        /// </summary>
        public override List<InputDefinition> DefineInput()
        {
            List<InputDefinition> inputlist = new List<InputDefinition>();

            Picker P = new Picker();

            Point PickedP1 = P.PickPoint("Pick insert position for support");
            inputlist.Add(new InputDefinition(PickedP1));

            return inputlist;
        }

        private bool IsNumeric(object Expression)
        {
            if (Expression == null || Expression is DateTime)
                return false;

            if (Expression is Int16 || Expression is Int32 || Expression is Int64 || Expression is Decimal || Expression is Single || Expression is Double || Expression is Boolean)
                return true;

            // Double.Parse uses the current culture, so whether a decimal separator is accepted
            // depends on the machine's settings. A parse exception means the value is not numeric.
            try
            {
                if (Expression is string)
                    Double.Parse(Expression as string);
                else
                    Double.Parse(Expression.ToString());
                return true;
            }
            catch { } // just dismiss errors but return false

            return false;
        }

        /// <summary>
        /// The return value is true whatever happens. An exception is shown in an error box and
        /// stops the slots that come after the failing one, while slots already handled keep their
        /// parts.
        /// </summary>
        public override bool Run(List<InputDefinition> Input)
        {
            try
            {
                // The picked point is stored in the field and not passed as an argument, because
                // CreateDralavikPart reads it for every slot.
                Point P1 = (Point)Input[0].GetInput();
                _PickedOrigin = P1;

                // A slot whose part number is null or empty is skipped. Its other values are then
                // ignored, so gaps between filled slots are allowed.
                if ((Data.P01_PartNumber != null) && (Data.P01_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P01_PartNumber, Data.P01_Edim, Data.P01_BlockPos, Data.P01_Width, Data.P01_Material, new Point(Data.P01_Xoff, Data.P01_Yoff, Data.P01_Zoff), Data.P01_Ori, Data.P01_Rot90, Data.P01_BotCon);
                }

                if ((Data.P02_PartNumber != null) && (Data.P02_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P02_PartNumber, Data.P02_Edim, Data.P02_BlockPos, Data.P02_Width, Data.P02_Material, new Point(Data.P02_Xoff, Data.P02_Yoff, Data.P02_Zoff), Data.P02_Ori, Data.P02_Rot90, Data.P02_BotCon);
                }

                if ((Data.P03_PartNumber != null) && (Data.P03_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P03_PartNumber, Data.P03_Edim, Data.P03_BlockPos, Data.P03_Width, Data.P03_Material, new Point(Data.P03_Xoff, Data.P03_Yoff, Data.P03_Zoff), Data.P03_Ori, Data.P03_Rot90, Data.P03_BotCon);
                }

                if ((Data.P04_PartNumber != null) && (Data.P04_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P04_PartNumber, Data.P04_Edim, Data.P04_BlockPos, Data.P04_Width, Data.P04_Material, new Point(Data.P04_Xoff, Data.P04_Yoff, Data.P04_Zoff), Data.P04_Ori, Data.P04_Rot90, Data.P04_BotCon);
                }

                if ((Data.P05_PartNumber != null) && (Data.P05_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P05_PartNumber, Data.P05_Edim, Data.P05_BlockPos, Data.P05_Width, Data.P05_Material, new Point(Data.P05_Xoff, Data.P05_Yoff, Data.P05_Zoff), Data.P05_Ori, Data.P05_Rot90, Data.P05_BotCon);
                }

                if ((Data.P06_PartNumber != null) && (Data.P06_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P06_PartNumber, Data.P06_Edim, Data.P06_BlockPos, Data.P06_Width, Data.P06_Material, new Point(Data.P06_Xoff, Data.P06_Yoff, Data.P06_Zoff), Data.P06_Ori, Data.P06_Rot90, Data.P06_BotCon);
                }

                if ((Data.P07_PartNumber != null) && (Data.P07_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P07_PartNumber, Data.P07_Edim, Data.P07_BlockPos, Data.P07_Width, Data.P07_Material, new Point(Data.P07_Xoff, Data.P07_Yoff, Data.P07_Zoff), Data.P07_Ori, Data.P07_Rot90, Data.P07_BotCon);
                }

                if ((Data.P08_PartNumber != null) && (Data.P08_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P08_PartNumber, Data.P08_Edim, Data.P08_BlockPos, Data.P08_Width, Data.P08_Material, new Point(Data.P08_Xoff, Data.P08_Yoff, Data.P08_Zoff), Data.P08_Ori, Data.P08_Rot90, Data.P08_BotCon);
                }

                if ((Data.P09_PartNumber != null) && (Data.P09_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P09_PartNumber, Data.P09_Edim, Data.P09_BlockPos, Data.P09_Width, Data.P09_Material, new Point(Data.P09_Xoff, Data.P09_Yoff, Data.P09_Zoff), Data.P09_Ori, Data.P09_Rot90, Data.P09_BotCon);
                }

                if ((Data.P10_PartNumber != null) && (Data.P10_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P10_PartNumber, Data.P10_Edim, Data.P10_BlockPos, Data.P10_Width, Data.P10_Material, new Point(Data.P10_Xoff, Data.P10_Yoff, Data.P10_Zoff), Data.P10_Ori, Data.P10_Rot90, Data.P10_BotCon);
                }

                if ((Data.P11_PartNumber != null) && (Data.P11_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P11_PartNumber, Data.P11_Edim, Data.P11_BlockPos, Data.P11_Width, Data.P11_Material, new Point(Data.P11_Xoff, Data.P11_Yoff, Data.P11_Zoff), Data.P11_Ori, Data.P11_Rot90, Data.P11_BotCon);
                }

                if ((Data.P12_PartNumber != null) && (Data.P12_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P12_PartNumber, Data.P12_Edim, Data.P12_BlockPos, Data.P12_Width, Data.P12_Material, new Point(Data.P12_Xoff, Data.P12_Yoff, Data.P12_Zoff), Data.P12_Ori, Data.P12_Rot90, Data.P12_BotCon);
                }

                if ((Data.P13_PartNumber != null) && (Data.P13_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P13_PartNumber, Data.P13_Edim, Data.P13_BlockPos, Data.P13_Width, Data.P13_Material, new Point(Data.P13_Xoff, Data.P13_Yoff, Data.P13_Zoff), Data.P13_Ori, Data.P13_Rot90, Data.P13_BotCon);
                }

                if ((Data.P14_PartNumber != null) && (Data.P14_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P14_PartNumber, Data.P14_Edim, Data.P14_BlockPos, Data.P14_Width, Data.P14_Material, new Point(Data.P14_Xoff, Data.P14_Yoff, Data.P14_Zoff), Data.P14_Ori, Data.P14_Rot90, Data.P14_BotCon);
                }

                if ((Data.P15_PartNumber != null) && (Data.P15_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P15_PartNumber, Data.P15_Edim, Data.P15_BlockPos, Data.P15_Width, Data.P15_Material, new Point(Data.P15_Xoff, Data.P15_Yoff, Data.P15_Zoff), Data.P15_Ori, Data.P15_Rot90, Data.P15_BotCon);
                }

                if ((Data.P16_PartNumber != null) && (Data.P16_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P16_PartNumber, Data.P16_Edim, Data.P16_BlockPos, Data.P16_Width, Data.P16_Material, new Point(Data.P16_Xoff, Data.P16_Yoff, Data.P16_Zoff), Data.P16_Ori, Data.P16_Rot90, Data.P16_BotCon);
                }

                if ((Data.P17_PartNumber != null) && (Data.P17_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P17_PartNumber, Data.P17_Edim, Data.P17_BlockPos, Data.P17_Width, Data.P17_Material, new Point(Data.P17_Xoff, Data.P17_Yoff, Data.P17_Zoff), Data.P17_Ori, Data.P17_Rot90, Data.P17_BotCon);
                }

                if ((Data.P18_PartNumber != null) && (Data.P18_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P18_PartNumber, Data.P18_Edim, Data.P18_BlockPos, Data.P18_Width, Data.P18_Material, new Point(Data.P18_Xoff, Data.P18_Yoff, Data.P18_Zoff), Data.P18_Ori, Data.P18_Rot90, Data.P18_BotCon);
                }

                if ((Data.P19_PartNumber != null) && (Data.P19_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P19_PartNumber, Data.P19_Edim, Data.P19_BlockPos, Data.P19_Width, Data.P19_Material, new Point(Data.P19_Xoff, Data.P19_Yoff, Data.P19_Zoff), Data.P19_Ori, Data.P19_Rot90, Data.P19_BotCon);
                }

                if ((Data.P20_PartNumber != null) && (Data.P20_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P20_PartNumber, Data.P20_Edim, Data.P20_BlockPos, Data.P20_Width, Data.P20_Material, new Point(Data.P20_Xoff, Data.P20_Yoff, Data.P20_Zoff), Data.P20_Ori, Data.P20_Rot90, Data.P20_BotCon);
                }

                if ((Data.P21_PartNumber != null) && (Data.P21_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P21_PartNumber, Data.P21_Edim, Data.P21_BlockPos, Data.P21_Width, Data.P21_Material, new Point(Data.P21_Xoff, Data.P21_Yoff, Data.P21_Zoff), Data.P21_Ori, Data.P21_Rot90, Data.P21_BotCon);
                }

                if ((Data.P22_PartNumber != null) && (Data.P22_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P22_PartNumber, Data.P22_Edim, Data.P22_BlockPos, Data.P22_Width, Data.P22_Material, new Point(Data.P22_Xoff, Data.P22_Yoff, Data.P22_Zoff), Data.P22_Ori, Data.P22_Rot90, Data.P22_BotCon);
                }

                if ((Data.P23_PartNumber != null) && (Data.P23_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P23_PartNumber, Data.P23_Edim, Data.P23_BlockPos, Data.P23_Width, Data.P23_Material, new Point(Data.P23_Xoff, Data.P23_Yoff, Data.P23_Zoff), Data.P23_Ori, Data.P23_Rot90, Data.P23_BotCon);
                }

                if ((Data.P24_PartNumber != null) && (Data.P24_PartNumber != ""))
                {
                    CreateDralavikPart(Data.P24_PartNumber, Data.P24_Edim, Data.P24_BlockPos, Data.P24_Width, Data.P24_Material, new Point(Data.P24_Xoff, Data.P24_Yoff, Data.P24_Zoff), Data.P24_Ori, Data.P24_Rot90, Data.P24_BotCon);
                }
            }
            catch (Exception Exc)
            {
                // The full exception text, including the stack trace, is shown to the user in
                // place of being thrown back to the host.
                ErrorMsgbox(Exc.ToString());
            }
            return true;
        }

        private void InfoMsgbox(string text)
        {
            MyMsgbox(text, MessageBoxIcon.Asterisk);
        }

        private void ErrorMsgbox(string text)
        {
            MyMsgbox(text, MessageBoxIcon.Hand);
        }

        /// <summary>
        /// Picks the box caption from the icon. Hand gives "Error", Asterisk gives "Information"
        /// and Warning gives "Warning". Any other icon falls back to the default caption.
        /// </summary>
        private void MyMsgbox(string text, MessageBoxIcon icon)
        {
            string type;
            switch (icon)
            {
                case MessageBoxIcon.Hand:
                    type = "Error";
                    break;
                case MessageBoxIcon.Asterisk:
                    type = "Information";
                    break;
                case MessageBoxIcon.Warning:
                    type = "Warning";
                    break;
                default:
                    type = "VELVAVEX4TS";
                    break;
            }

            // MessageBoxOptions.ServiceNotification shows the box on the active desktop even when
            // there is no owner window, which a plugin running inside the host application does
            // not provide here.
            MessageBox.Show(text, type, MessageBoxButtons.OK, icon, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification);
        }

        /// <summary>
        /// Creates one catalogue part as a component, then places it. The component is always
        /// inserted at the global origin, turned there, and only then moved to the picked point
        /// plus InsertPoint. The rotations pivot about the origin, so moving first would swing the
        /// part away from the picked offset.
        /// </summary>
        private void CreateDralavikPart(string PartNumber, Object Edim, Object BlockPos, Object Ldim, string Material, Point InsertPoint, int Ori, int Rot90, int BotCon)
        {
            // First we check what Part should be used with the given PartNumber.
            string PluginClass = DRALAVIK.PluginSelector.PluginNameFromPartNumber(Data.Catalog, PartNumber);

            // An empty class name means the catalogue has no entry for this part number, so
            // nothing is inserted and the caller goes on to the next slot.
            if (PluginClass == "")
            {
                ErrorMsgbox("Plugin Class couldn't de retrieved for part number '" + PartNumber + "' !");
                return;
            }

            // When the model is not connected the method returns without creating anything and
            // without showing a message.
            if (Model.GetConnectionStatus())
            {
                try
                {
                    // The component's Name picks which plugin class builds the part. Only the
                    // attributes set below are sent, and the rest keep the component's own
                    // defaults.
                    Component Component1 = new Component();
                    Component1.Name = PluginClass;
                    Component1.Number = -100000;
                    Component1.SetAttribute("Catalog", Data.Catalog);
                    Component1.SetAttribute("partno", PartNumber);
                    Component1.SetAttribute("ManualInsert"   , 0       );
                    Component1.SetAttribute("Material"       , Material);
                    Component1.SetAttribute("PipeDiameter"   , Data.PipeDiameter );

                    // Each optional dimension is set only when IsNumeric accepts it. Otherwise the
                    // attribute is left unset, so an empty or non-numeric value in the dialog
                    // leaves the component's default in place.
                    if (IsNumeric(Edim))
                    {
                        Component1.SetAttribute("edim", Convert.ToDouble(Edim));
                    }

                    if (IsNumeric(BlockPos))
                    {
                        Component1.SetAttribute("blockpos", Convert.ToDouble(BlockPos));
                    }

                    // The slot's Width value is passed in as Ldim and stored under the "Ldim"
                    // attribute.
                    if (IsNumeric(Ldim))
                    {
                        Component1.SetAttribute("Ldim", Convert.ToDouble(Ldim));
                    }

                    // BotCon is an int, so IsNumeric always accepts it. The attribute is written
                    // only for the one plugin class named here, and only when BotCon is 0, so it
                    // is always set to 0.
                    if (IsNumeric(BotCon) && (PluginClass == "DRALAVIK_CATALOG_PART__TYPE_202") && (BotCon == 0))
                    {
                        Component1.SetAttribute("WithBottomCon", Convert.ToInt32(BotCon));
                    }

                    // The single input position is the global origin. The turns below pivot there,
                    // and the move afterwards brings the part to its place.
                    ComponentInput Input = new ComponentInput();
                    Input.AddOneInputPosition(new Point(0, 0, 0));
                    Component1.SetComponentInput(Input);

                    // Turning and moving happen only after Insert succeeds. A failed insert shows
                    // an error and skips them.
                    if (Component1.Insert()) // saves component to model
                    {
                        Point TransPoint = InsertPoint;
                        // Ori 1 flips the part upside down about X and lowers its target by Edim.
                        // Other values leave it as inserted. For example, with the picked point at
                        // (1000, 2000, 0), an offset of (50, 0, 100), Ori 1 and Edim 30,
                        // TransPoint.Z becomes 70 and the move goes to (1050, 2000, 70).
                        switch (Ori)
                        {
                            case 0 :
                                break;

                            case 1 :
                                TransformObjects.RotateObjectAboutX(ref Component1, Math.PI);
                                // Edim is unboxed straight to double here and is not checked with
                                // IsNumeric, so this line depends on the slot holding a boxed
                                // double.
                                TransPoint.Z -= (double)Edim;
                                break;

                            default :
                                break;
                        }

                        // Rot90 1 turns the part a quarter turn about Z after any flip. Other
                        // values leave it unturned.
                        switch (Rot90)
                        {
                            case  0:
                                break;

                            case 1:
                                TransformObjects.RotateObjectAboutZ(ref Component1, Math.PI/2);
                                break;

                            default:
                                break;
                        }

                        // Moves by the picked point plus the full offset vector. Because the part
                        // sits at the origin, this places it at InsertPoint relative to the picked point.
                        TransformObjects.MoveObject(Component1, _PickedOrigin.X + TransPoint.X, _PickedOrigin.Y + TransPoint.Y, _PickedOrigin.Z + TransPoint.Z);
                    }
                    else
                    {
                        // Only this part is reported here. The caller still goes on to the
                        // remaining slots.
                        ErrorMsgbox("Custom part \"" + PartNumber + "\" not inserted!");
                    }
                }
                catch (Exception Exc)
                {
                    // The exception is caught here, so an error while building one part does not
                    // stop Run from handling the later slots.
                    ErrorMsgbox(Exc.ToString() + "\n" + Exc.Message);
                }
            }
        }
    }
}
