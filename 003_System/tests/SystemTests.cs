/*
 * xUnit facts that pin down the expected behavior of Vector, Rect, DataCircle and the
 * IComparableX, MiscX and ObjectX helpers. Each fact builds values from System.Drawing types or
 * literals, calls the member under test and asserts exact results. This includes overflow
 * exceptions from checked arithmetic and the order in which DataCircle wraps around.
 */
using System;
using System.Drawing;
using Xunit;

public class VectorTests
{
    [Fact]
    public void ArithmeticScalingAndConversions()
    {
        Vector v = new Point(3, 5);
        Assert.Equal(new Vector(4, 10), v + new Size(1, 5));
        Assert.Equal(new Vector(2, 0), v.Subtract(1, 5));
        // Scaling (3, 5) by 0.5 gives 1.5 and 2.5, and both must become 2. That matches
        // round-half-to-even, not truncation or rounding away from zero.
        Assert.Equal(new Vector(2, 2), v.Scale(0.5));
        // Union takes the larger value per component, (3, 7), while Intersect takes the smaller,
        // (1, 5).
        Assert.Equal(new Vector(3, 7), v.Union(new Vector(1, 7)));
        Assert.Equal(new Vector(1, 5), v.Intersect(new Vector(1, 7)));
        Assert.Equal(new Size(3, 5), (Size)v);
        // Comparing with Size(5, 3) shows equality is by component in order, not by the set of
        // values.
        Assert.True(v == new Point(3, 5) && v != new Size(5, 3));
    }

    [Fact]
    public void ArithmeticIsChecked()
    {
        var max = Vector.From(int.MaxValue);
        Assert.Throws<OverflowException>(() => max.Add(1));
        Assert.Throws<OverflowException>(() => max + new Vector(0, 1));
        // Negating int.MinValue has no int result, so unary minus must throw as well.
        Assert.Throws<OverflowException>(() => -Vector.From(int.MinValue));
        Assert.Throws<OverflowException>(() => max.Scale(2));
    }

    [Fact]
    public void EqualsBoxedPointAndSize()
    {
        var v = new Vector(1, 2);
        Assert.True(v.Equals((object)new Point(1, 2)));
        Assert.True(v.Equals((object)new Size(1, 2)));
        Assert.False(v.Equals((object)new Point(2, 1)));
        // Boxed Point and Size match by components, but a string that reads like the vector does
        // not.
        Assert.False(v.Equals("{1 2}"));
    }

    [Fact]
    public void DifferenceDirection()
    {
        var v = new Vector(1, 2);
        // The result encodes which components differ: -1 for neither, 0 for X only, 1 for Y only
        // and 2 for both.
        Assert.Equal(-1, v.DifferenceDirection(new Vector(1, 2)));
        Assert.Equal(0, v.DifferenceDirection(new Vector(9, 2)));
        Assert.Equal(1, v.DifferenceDirection(new Vector(1, 5)));
        Assert.Equal(2, v.DifferenceDirection(new Vector(9, 5)));
    }
}

public class RectTests
{
    [Fact]
    public void CornersArithmeticAndIndexers()
    {
        var r = Rect.From(new Rectangle(2, 3, 4, 5));
        Assert.Equal(new Vector(2, 3), r.Near);
        Assert.Equal(new Vector(6, 8), r.Far);
        Assert.Equal(new Rect(new Vector(3, 4), new Vector(7, 9)), r.Add(1));
        Assert.Equal(new Rect(new Vector(1, 1), new Vector(5, 6)), r.Subtract(new Vector(1, 2)));
        // The first index picks the far corner and the second its Y, so Far moves from (6, 8) to
        // (6, 10).
        r[1, 1] = 10;
        Assert.Equal(new Vector(6, 10), r[1]);
        // Setting Size keeps Near at (2, 3) and puts Far at Near plus the size.
        r.Size = new Vector(1, 1);
        Assert.Equal(new Vector(3, 4), r.Far);
    }

    [Fact]
    public void LocationSetterKeepsSize()
    {
        var r = new Rect(new Vector(2, 3), new Vector(6, 8));
        r.Location = new Vector(10, 20);
        Assert.Equal(new Vector(10, 20), r.Near);
        Assert.Equal(new Vector(4, 5), r.Size);
    }

    [Fact]
    public void IntersectOverlappingAndDisjoint()
    {
        Rect a = new Rectangle(0, 0, 10, 10);
        var overlap = a.Intersect(new Rectangle(5, 5, 10, 10));
        Assert.Equal(new Rect(new Vector(5, 5), new Vector(10, 10)), overlap);
        Assert.False(overlap.IsImaginary);
        // Edges touching at x = 10 still give a real intersection, while the gap to x = 20 gives
        // an imaginary one.
        Assert.False(a.Intersect(new Rectangle(10, 0, 5, 5)).IsImaginary);
        Assert.True(a.Intersect(new Rectangle(20, 0, 5, 5)).IsImaginary);
    }

    [Fact]
    public void ConversionToAndFromRectangle()
    {
        var rectangle = new Rectangle(2, 3, 4, 5);
        Rect r = rectangle;
        // Far is location plus size: (2 + 4, 3 + 5).
        Assert.Equal(new Vector(6, 8), r.Far);
        Assert.Equal(rectangle, (Rectangle)r);
        Assert.True(r.Equals((object)rectangle));
        Assert.False(r.Equals((object)new Rectangle(2, 3, 4, 6)));
    }
}

public class DataCircleAndHelperTests
{
    [Fact]
    public void DataCircleWrapsAfterTheLastElement()
    {
        using (var circle = new DataCircle<int>(new[] { 1, 2, 3 }))
        {
            Assert.Equal(new[] { 1, 2, 3, 1, 2, 3, 1 }, new[] { circle.GetNext(), circle.GetNext(), circle.GetNext(),
                circle.GetNext(), circle.GetNext(), circle.GetNext(), circle.GetNext() });
        }
        // Duplicate items are kept and returned in their given order.
        using (var circle = new DataCircle<int>(1, 1, 2))
            Assert.Equal(new[] { 1, 1, 2, 1 }, new[] { circle.GetNext(), circle.GetNext(), circle.GetNext(), circle.GetNext() });
    }

    [Fact]
    public void DataCircleOfEmptyCollectionThrows()
    {
        // Assert.Throws requires exactly Exception, not a subtype, when GetNext runs on an empty
        // circle.
        using (var circle = new DataCircle<int>(new int[0]))
            Assert.Throws<Exception>(() => circle.GetNext());
    }

    [Fact]
    public void MinMaxXorAbsNull()
    {
        Assert.Equal(2, IComparableX.Min(2, 7));
        Assert.Equal("b", IComparableX.Max("a", "b"));
        int x = 6, negative = -4, minValue = int.MinValue;
        // 6 XOR 3 is binary 110 ^ 011 = 101, written back through the ref.
        MiscX.Xor(ref x, 3);
        Assert.Equal(5, x);
        Assert.Equal(4, MiscX.Abs(ref negative));
        // int.MinValue has no positive int counterpart, so Abs must throw.
        Assert.Throws<OverflowException>(() => MiscX.Abs(ref minValue));
        Assert.True(ObjectX.Null<string>(null));
        Assert.True(ObjectX.NotNull("a"));
    }
}
