/*
 * Xor updates Subj in place; Abs leaves Subj unchanged and throws for int.MinValue.
 */
namespace System
{
    public static class MiscX
    {
        public static void Xor(ref int Subj, int Value)
        {
            Subj = Subj ^ Value;
        }

        public static int Abs(ref int Subj)
        {
            return Subj < 0 ? checked(0 - Subj) : Subj;
        }
    }
}
