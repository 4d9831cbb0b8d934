// Stand-in for the CAD host's API (not the host itself): picking asks on standard input.
using System;
using System.Globalization;
using System.Linq;
using Tekla.Structures.Geometry3d;

namespace Tekla.Structures.Model.UI
{
    public class Picker
    {
        public enum PickObjectEnum { PICK_ONE_OBJECT = 0, PICK_ONE_PART = 1 }

        static string Ask(string prompt)
        {
            Console.Write(prompt + ": ");
            string answer = Console.In.ReadLine();
            Console.WriteLine();
            if (string.IsNullOrWhiteSpace(answer)) throw new OperationCanceledException("User interrupted");
            return answer.Trim();
        }

        /// <summary>Asks for a point as "x y z".</summary>
        public Point PickPoint(string prompt)
        {
            double[] c = Ask(prompt).Split(new[] { ' ', ',', '\t' }, StringSplitOptions.RemoveEmptyEntries)
                .Select(s => double.Parse(s, CultureInfo.InvariantCulture)).ToArray();
            if (c.Length != 3) throw new FormatException("A point is three numbers: x y z");
            return new Point(c[0], c[1], c[2]);
        }

        /// <summary>Asks for an object by its id in the model file.</summary>
        public ModelObject PickObject(PickObjectEnum type, string prompt)
        {
            ModelObject o = ModelStore.Find(int.Parse(Ask(prompt), CultureInfo.InvariantCulture));
            if (o == null || (type == PickObjectEnum.PICK_ONE_PART && !(o is Part)))
                throw new ArgumentException("No such " + (type == PickObjectEnum.PICK_ONE_PART ? "part" : "object") + " in the model");
            return o;
        }
    }
}
