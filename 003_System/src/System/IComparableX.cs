/*
 * Picks the smaller or larger of two values through CompareTo; on a tie each method returns other,
 * and a null subj throws.
 */
namespace System
{
    public static class IComparableX
    {
        public static T Min<T>(T subj, T other) where T : IComparable
        {
            if (subj.CompareTo(other) < 0)
                return subj;
            else
                return other;
        }

        public static T Max<T>(T subj, T other) where T : IComparable
        {
            if (subj.CompareTo(other) > 0)
                return subj;
            else
                return other;
        }
    }
}
