using System;
using Tekla.Structures;
using Tekla.Structures.Model;
using Tekla.Structures.Model.Operations;
using Tekla.Structures.Geometry3d;

namespace VelveLio
{
    public static class TransformObjects
    {
        #region TransformObjects methods

        /// <summary>
        /// Moves an objects a specific distance in a straight line as Tekla
        /// MoveObject method. If need to move a ModelObject that is not a 
        /// Component, cast.
        /// </summary>
        /// <param name="TeklaPart">Reference to the object that is to be 
        /// moved.</param>
        /// <param name="x">Distance in x-direction.</param>
        /// <param name="y">Distance in y-direction.</param>
        /// <param name="z">Distance in z-direction.</param>
        public static void MoveObject(Component TeklaPart, double x, double y, double z)
        {
            //Define Move-vector
            Vector MoveVector = new Vector(x, y, z);
            //Move Object
            Operation.MoveObject(TeklaPart, MoveVector);
        }
        public static void RotateObjectAboutX(ref Component mo, double angle)
        {
            // The rotation axis passes through the global origin, not through the component
            // itself.
            RotateObject(ref mo, angle, new Point(0, 0, 0), new Vector(1, 0,0));
        }
        public static void RotateObjectAboutZ(ref Component mo, double angle)
        {
            RotateObject(ref mo, angle, new Point(0, 0, 0), new Vector(0,0, 1));
        }
        /// <summary>
        /// On success, mo is replaced by the rotated copy and the original is deleted. If the copy
        /// is not a Component, the original stays and mo is left unchanged.
        /// </summary>
        public static void RotateObject(ref Component mo, double angle, Point RotPoint, Vector RotAxis)
        {
            //Create a matrix to transform the object
            Matrix rotmat = MatrixFactory.Rotate(angle, RotAxis);

            //Transform the Component three times to get
            //coordinates for three points in order to 
            //create a source and target system

            Point x0 = new Point(1, 0, 0);
            Point y0 = new Point(0, 1, 0);
            // Rotating the unit points (1,0,0) and (0,1,0) gives the rotated axis directions that
            // build the target system.
            Point xt = rotmat.Transform(x0);
            Point yt = rotmat.Transform(y0);

            //translate points to place rotation-point 
            //as new origo.
            x0 += RotPoint;
            // Both systems share RotPoint as their origin, so the copy turns about that point.
            y0 += RotPoint;
            xt += RotPoint;
            yt += RotPoint;

            //Create source and target system
			CoordinateSystem src = 
                new CoordinateSystem(RotPoint, new Vector(x0 - RotPoint), new
                    Vector(y0 - RotPoint));
            CoordinateSystem tgt = 
                new CoordinateSystem(RotPoint, new Vector(xt - RotPoint), new
                    Vector(yt - RotPoint));


            //Copy Object
			ModelObject A = Operation.CopyObject(mo, src, tgt);
			//Cast ModelObject to Component
			Component A_ = A as Component;
			//Check if not null
			if (A_ != null)
			{
				//Delete original model object
				mo.Delete();
				//Set variable to rotated Component
				mo = A_;
			}
		}
        #endregion
    }
}
