/*
 * An integer two-component vector that serves both as a point and as a size, and it converts
 * freely to and from Point and Size. Nearly all arithmetic runs in a checked context, so results
 * outside the int range throw OverflowException instead of wrapping. Components can be read by
 * index or enumerated as X then Y, which lets callers such as Rect loop over both axes.
 */
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Diagnostics;

namespace System.Drawing
{
    [DebuggerDisplay("{X} {Y}")]
    [Serializable]
    public struct Vector : IEnumerable<int>
    {
        public static readonly Vector ControlDefaultSize;
        public static readonly Vector ControlMinSize;
        public int X, Y;

        public Vector(int x, int y)
        {
            this.X = x;
            this.Y = y;
        }

        /// <summary>
        /// Sets both components to the same value, so new Vector(3) is {3 3}.
        /// </summary>
        public Vector(int eachMember)
        {
            X = eachMember;
            Y = X;
        }

        public static Vector From(int eachMember)
        {
            return new Vector(eachMember);
        }

        public static Vector From(int x, int y)
        {
            return new Vector(x, y);
        }

        public static Vector From(Vector v)
        {
            return v;
        }

        public Vector Add(int x, int y)
        {
            return checked(new Vector(this.X + x, this.Y + y));
        }

        public Vector Add(int amount)
        {
            return checked(new Vector(X + amount, Y + amount));
        }

        public Vector Add(Vector v)
        {
            return checked(new Vector(X + v.X, Y + v.Y));
        }

        public Vector Subtract(int x, int y)
        {
            return checked(new Vector(this.X - x, this.Y - y));
        }

        public Vector Subtract(int amount)
        {
            return checked(new Vector(X - amount, Y - amount));
        }

        public Vector Subtract(Vector v)
        {
            return checked(new Vector(X - v.X, Y - v.Y));
        }

        /// <summary>
        /// Index 0 selects X and any other value selects Y.
        /// </summary>
        public int this[int vertical]
        {
            get
            {
                return vertical == 0 ? X : Y;
            }
            set
            {
                if (vertical == 0) X = value; else Y = value;
            }
        }

        /// <summary>
        /// true selects Y and false selects X.
        /// </summary>
        public int this[bool vertical]
        {
            get
            {
                return vertical ? Y : X;
            }
            set
            {
                if (vertical) Y = value; else X = value;
            }
        }

        /// <summary>
        /// Sets bit 1 when X differs and bit 2 when Y differs, then subtracts one. The result is -1
        /// when the vectors are equal, 0 when only X differs, 1 when only Y differs and 2 when both
        /// differ. For {1 2} and {1 5} the mask is 2, so the result is 1.
        /// </summary>
        public int DifferenceDirection(Vector v2)
        {
            int v2dir = 0, i;
            for (i = 0; i <= 1; i++)
            {
                if (!(this[i] == v2[i])) v2dir = v2dir | (i + 1);
            }
            return v2dir - 1;
        }

        public override string ToString()
        {
            return "{" + X + " " + Y + "}";
        }

        /// <summary>
        /// Math.Round rounds a midpoint to the even neighbour, so {3 5}.Scale(0.5) gives {2 2}. A
        /// scaled value beyond the int range throws because the cast is checked.
        /// </summary>
        public Vector Scale(double x, double y)
        {
            return checked(new Vector((int)Math.Round(this.X * x), (int)Math.Round(this.Y * y)));
        }

        public Vector Scale(double value)
        {
            return checked(new Vector((int)Math.Round(X * value), (int)Math.Round(Y * value)));
        }

        /// <summary>
        /// Takes the larger value per component, so the two coordinates may come from different
        /// vectors: {1 5} with {4 2} gives {4 5}.
        /// </summary>
        public Vector Union(Vector other)
        {
            return new Vector(Math.Max(X, other.X), Math.Max(Y, other.Y));
        }

        /// <summary>
        /// Takes the smaller value per component, so {1 5} with {4 2} gives {1 2}.
        /// </summary>
        public Vector Intersect(Vector other)
        {
            return new Vector(Math.Min(X, other.X), Math.Min(Y, other.Y));
        }

        public static implicit operator Vector(Size sz)
        {
            return new Vector(sz.Width, sz.Height);
        }

        public static implicit operator Vector(Point pt)
        {
            return new Vector(pt.X, pt.Y);
        }

        public static implicit operator Point(Vector v)
        {
            return new Point(v.X, v.Y);
        }

        public static implicit operator Size(Vector v)
        {
            return new Size(v.X, v.Y);
        }

        public static Vector operator +(Size v1, Vector v2)
        {
            return checked(new Vector(v1.Width + v2.X, v1.Height + v2.Y));
        }

        public static Vector operator +(Vector v1, Vector v2)
        {
            return checked(new Vector(v1.X + v2.X, v1.Y + v2.Y));
        }

        public static Vector operator +(Vector v1, Size sz)
        {
            return checked(new Vector(v1.X + sz.Width, v1.Y + sz.Height));
        }

        public static Vector operator -(Size v1, Vector v2)
        {
            return checked(new Vector(v1.Width - v2.X, v1.Height - v2.Y));
        }

        public static Vector operator -(Vector v1, Vector v2)
        {
            return checked(new Vector(v1.X - v2.X, v1.Y - v2.Y));
        }

        /// <summary>
        /// Negating int.MinValue overflows and throws instead of returning the same value.
        /// </summary>
        public static Vector operator -(Vector v1)
        {
            return checked(new Vector(0 - v1.X, 0 - v1.Y));
        }

        public static Vector operator -(Vector v1, Size sz)
        {
            return checked(new Vector(v1.X - sz.Width, v1.Y - sz.Height));
        }

        public static bool operator ==(Size v1, Vector v2)
        {
            return v1.Width == v2.X && v1.Height == v2.Y;
        }

        public static bool operator !=(Size v1, Vector v2)
        {
            return !(v1 == v2);
        }

        public static bool operator ==(Vector v1, Size v2)
        {
            return v1.X == v2.Width && v1.Y == v2.Height;
        }

        public static bool operator !=(Vector v1, Size v2)
        {
            return !(v1 == v2);
        }

        public static bool operator ==(Point v1, Vector v2)
        {
            return v1.X == v2.X && v1.Y == v2.Y;
        }

        public static bool operator !=(Point v1, Vector v2)
        {
            return !(v1 == v2);
        }

        public static bool operator ==(Vector v1, Point v2)
        {
            return v1.X == v2.X && v1.Y == v2.Y;
        }

        public static bool operator !=(Vector v1, Point v2)
        {
            return !(v1 == v2);
        }

        public static bool operator ==(Vector v1, Vector v2)
        {
            return v1.X == v2.X && v1.Y == v2.Y;
        }

        public static bool operator !=(Vector v1, Vector v2)
        {
            return !(v1 == v2);
        }

        /// <summary>
        /// Also accepts a boxed Point or Size with the same components, so equality reaches across
        /// three types.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj is Vector) return this == (Vector)obj;
            if (obj is Point) return this == (Point)obj;
            if (obj is Size) return this == (Size)obj;
            return false;
        }

        public override int GetHashCode()
        {
            return X ^ Y;
        }

        public bool EachEquals(int amount)
        {
            return X == amount && Y == amount;
        }

        /// <summary>
        /// X and Y are copied into a new array when enumeration starts, so later changes to the
        /// vector do not affect a loop already running.
        /// </summary>
        public IEnumerator<int> GetEnumerator()
        {
            return new Collection<int>(new int[] { X, Y }).GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return new Collection<int>(new int[] { X, Y }).GetEnumerator();
        }
    }
}
