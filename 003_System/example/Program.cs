/*
 * Exercises Vector arithmetic built from Point, Rect intersection built from Rectangle, and
 * cycling through a DataCircle, printing each result to the console.
 */
using System;
using System.Drawing;

static class Program
{
    static void Main()
    {
        Vector a = Vector.From(3, 5), b = new Point(1, 5);
        Console.WriteLine("a + b = " + (a + b) + ", a scaled by 0.5 = " + a.Scale(0.5));
        Console.WriteLine("a.DifferenceDirection(b) = " + a.DifferenceDirection(b));

        Rect r1 = new Rectangle(0, 0, 10, 10), r2 = Rect.From(new Rectangle(5, 5, 10, 10));
        // Shifting r2 by 20 before intersecting gives a disjoint case beside the overlapping one,
        // so the next print can show its IsImaginary flag.
        Rect overlap = r1.Intersect(r2), apart = r1.Intersect(r2.Add(20));
        Console.WriteLine("Intersect of " + r1 + " and " + r2 + " = " + overlap + ", as Rectangle " + (Rectangle)overlap);
        Console.WriteLine("Intersect with " + r2.Add(20) + " = " + apart + ", IsImaginary " + apart.IsImaginary);

        // Five calls on three items run past the end, so the output shows the circle starting
        // over.
        using (var circle = new DataCircle<string>("red", "green", "blue"))
            for (int i = 0; i < 5; i++)
                Console.WriteLine("DataCircle.GetNext() = " + circle.GetNext());
    }
}
