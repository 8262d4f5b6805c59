/*
 * Describes an axis-aligned integer rectangle by two corner Vectors, Near and Far, instead of a
 * location and a size. Conversions from Rectangle set Far to Location + Size, so Far is the corner
 * just past the covered area, and Size and Location are worked out from the corners on each read.
 * Arithmetic acts on both corners at once. Intersect can yield a rectangle whose Far lies before
 * its Near, and IsImaginary reports that case.
 */
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;

namespace System.Drawing
{
    [DebuggerDisplay("({ToString()})")]
    public struct Rect : IEnumerable<Vector>
    {
        public Vector Near, Far;

        public Rect(Vector Near, Vector Far)
        {
            this.Near = Near;
            this.Far = Far;
        }

        public static Rect From(int eachMember)
        {
            return From(Vector.From(eachMember));
        }

        public static Rect From(Vector eachMember)
        {
            return new Rect(eachMember, eachMember);
        }

        public static Rect From(Rectangle rct)
        {
            return new Rect(rct.Location, rct.Location + rct.Size);
        }

        public Rect Add(int toEach)
        {
            return Add(Vector.From(toEach));
        }

        public Rect Add(Vector toEach)
        {
            return new Rect(Near + toEach, Far + toEach);
        }

        /// <summary>
        /// Moves each corner by its own offset; Add(Vector.From(-1), Vector.From(1)) grows the
        /// rectangle by one on every side, so {0 0 4 4} becomes {-1 -1 5 5}.
        /// </summary>
        public Rect Add(Vector v1, Vector v2)
        {
            return new Rect(Near + v1, Far + v2);
        }

        public Rect Add(Rect r)
        {
            return new Rect(Near + r.Near, Far + r.Far);
        }

        public Rect Subtract(int toEach)
        {
            return Subtract(Vector.From(toEach));
        }

        public Rect Subtract(Vector toEach)
        {
            return new Rect(Near - toEach, Far - toEach);
        }

        public Rect Subtract(Vector v1, Vector v2)
        {
            return new Rect(Near - v1, Far - v2);
        }

        public Rect Subtract(Rect r)
        {
            return new Rect(Near - r.Near, Far - r.Far);
        }

        public override string ToString()
        {
            return "{" + Near + " " + Far + "}";
        }

        public Vector Location
        {
            get
            {
                return Near;
            }
            // Far is shifted by the same offset before Near changes, so the size is kept; moving
            // {0 0 4 4} to {2 1} gives {2 1 6 5}.
            set
            {
                Far += value - Near;
                Near = value;
            }
        }

        public Vector Size
        {
            get
            {
                return Far - Near;
            }
            set
            {
                Far = Near + value;
            }
        }

        /// <summary>
        /// Index 0 selects Near and any other value selects Far.
        /// </summary>
        public Vector this[int far]
        {
            get
            {
                return far == 0 ? Near : Far;
            }
            set
            {
                if (far == 0) Near = value; else Far = value;
            }
        }

        public int this[int far, int vertical]
        {
            get
            {
                return far == 0 ? Near[vertical] : Far[vertical];
            }
            // Changes this rectangle in place because Near and Far are fields, so the Vector
            // indexer writes to them and not to a copy.
            set
            {
                if (far == 0) Near[vertical] = value; else Far[vertical] = value;
            }
        }

        public static Rect operator -(Rect r)
        {
            return new Rect(-r.Near, -r.Far);
        }

        /// <summary>
        /// Takes the larger near and the smaller far coordinate on each axis; {0 0 10 10} with {5 5
        /// 20 20} gives {5 5 10 10}, while the disjoint {0 0 2 2} and {5 5 8 8} give {5 5 2 2},
        /// which IsImaginary flags.
        /// </summary>
        public Rect Intersect(Rect other)
        {
            Rect r = default(Rect);
            for (int i = 0; i <= 1; i++)
            {
                r.Near[i] = IComparableX.Max(Near[i], other.Near[i]);
                r.Far[i] = IComparableX.Min(Far[i], other.Far[i]);
            }
            return r;
        }

        /// <summary>
        /// A rectangle with Near equal to Far is not imaginary. The checked subtraction throws
        /// OverflowException for extreme coordinates.
        /// </summary>
        public bool IsImaginary
        {
            get
            {
                return checked(Far.X - Near.X) < 0 || checked(Far.Y - Near.Y) < 0;
            }
        }

        public static bool operator ==(Rect v1, Rect v2)
        {
            return v1.Near == v2.Near && v1.Far == v2.Far;
        }

        public static bool operator !=(Rect v1, Rect v2)
        {
            return !(v1 == v2);
        }

        /// <summary>
        /// A boxed Rectangle is equal when its converted corners match.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj is Rect) return this == (Rect)obj;
            if (obj is Rectangle) return this == (Rect)(Rectangle)obj;
            return false;
        }

        public override int GetHashCode()
        {
            return Near.GetHashCode() ^ Far.GetHashCode();
        }

        public static implicit operator Rect(Rectangle other)
        {
            return new Rect(other.Location, other.Location + other.Size);
        }

        public static implicit operator Rectangle(Rect other)
        {
            return new Rectangle(other.Near, other.Far - other.Near);
        }

        public bool EachEquals(int amount)
        {
            return Near.EachEquals(amount) && Far.EachEquals(amount);
        }

        public IEnumerator<Vector> GetEnumerator()
        {
            return ((IEnumerable<Vector>)new Vector[] { Near, Far }).GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return ((IEnumerable<Vector>)new Vector[] { Near, Far }).GetEnumerator();
        }
    }
}
