/*
 * Fixed zero-based positions, 0 through 6, one for each field of a central point record; all seven
 * values are distinct.
 */
namespace BICoreModels
{
    public static class CentralPointConstants
    {
        public static readonly int PATH_INDEX = 0;
        public static readonly int DESCRIPTION_INDEX = 1;
        public static readonly int NAME_INDEX = 2;
        public static readonly int ISDEFAULT_INDEX = 3;
        public static readonly int USERNAME_INDEX = 4;
        public static readonly int PSWRD_INDEX = 5;
        public static readonly int ID_INDEX = 6;
    }
}
