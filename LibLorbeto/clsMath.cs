/*
 * Reports oddness by a nonzero remainder; -3 % 2 gives -1, which still counts as odd.
 */
namespace LibLorbeto
{
    public class clsMath
    {
        public bool IsOdd(int Number)
        {
            return Number % 2 != 0;
        }
    }
}
