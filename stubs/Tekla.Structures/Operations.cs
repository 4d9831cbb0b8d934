// Stand-in for the CAD host's API (not the host itself): copy and move of model objects. Vectors
// and frames are taken in the current plane (a running plug-in's component frame).
using System;
using Tekla.Structures.Geometry3d;

namespace Tekla.Structures.Model.Operations
{
    public static class Operation
    {
        static Matrix Translation(Vector v)
        {
            Vector g = ModelStore.Plane.TransformVector(v);
            Matrix m = Matrix.Identity();
            m.m[0, 3] = g.X; m.m[1, 3] = g.Y; m.m[2, 3] = g.Z;
            return m;
        }

        /// <summary>Inserts a copy moved by the vector; null when the object is not in the model.</summary>
        public static ModelObject CopyObject(ModelObject obj, Vector vector)
        {
            if (obj == null || !ModelStore.Contains(obj)) return null;
            return ModelStore.Copy(obj, Translation(vector), obj.Owner);
        }

        /// <summary>Inserts a copy carried from the first frame to the second.</summary>
        public static ModelObject CopyObject(ModelObject obj, CoordinateSystem from, CoordinateSystem to)
        {
            if (obj == null || !ModelStore.Contains(obj)) return null;
            Matrix plane = ModelStore.Plane;
            Matrix m = plane.Multiply(to.ToParent()).Multiply(from.ToParent().InverseRigid()).Multiply(plane.InverseRigid());
            return ModelStore.Copy(obj, m, obj.Owner);
        }

        public static bool MoveObject(ModelObject obj, Vector vector)
        {
            if (obj == null || !ModelStore.Contains(obj)) return false;
            ModelStore.Transform(obj, Translation(vector));
            return true;
        }

        /// <summary>The host's status line: printed.</summary>
        public static void DisplayPrompt(string message)
        {
            Console.WriteLine(message);
        }
    }
}
