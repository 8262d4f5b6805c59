/*
 * Null tests for reference types; with T limited to classes, == compares references and ignores
 * operator overloads.
 */
using System.Diagnostics;

namespace System
{
    public static class ObjectX
    {
        [DebuggerStepThrough()]
        public static bool Null<T>(T Subj) where T : class
        {
            return Subj == null;
        }

        [DebuggerStepThrough()]
        public static bool NotNull<T>(T Subj) where T : class
        {
            return !(Subj == null);
        }
    }
}
