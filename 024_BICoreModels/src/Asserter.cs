using System;

namespace BICoreModels
{
    /// <summary>
    /// Provides various runtime assertions.
    /// </summary>
    /// <remarks>
    /// Unlike Debug.Assert() they are also executed on Release builds (thus used
    /// to check input arguments to public APIs in libraries).
    /// </remarks>
    public static class Asserter
    {
        /// <summary>
        /// Asserts that arg1.Equals(arg2)
        /// </summary>
        /// <param name="arg1">Not null</param>
        /// <param name="arg2">Not null</param>
        /// <param name="msg">Non-null, Non-empty</param>
        /// <exception cref="System.ArgumentException">Thrown if arg1 and arg2 are not the same</exception>
        /// <exception cref="System.ArgumentNullException">Thrown if either arg1 or arg2 are null</exception>
        public static void AssertArgumentEquals(object arg1, object arg2, string msg)
        {
            // Null checks come first so Equals is never called on null; the thrown parameter name
            // is arg1, not the caller's own name.
            if (arg1 == null)
                throw new ArgumentNullException("arg1");

            if (arg2 == null)
                throw new ArgumentNullException("arg2");

            // Uses the runtime type's Equals, so boxed 1 and 1L are not equal.
            if (!(arg1.Equals(arg2)))
                throw new ArgumentException(msg);
        }

        /// <summary>
        /// Asserts that arg1.Equals(arg2) is false
        /// </summary>
        /// <param name="arg1">Not null</param>
        /// <param name="arg2">Not null</param>
        /// <param name="msg">Non-null, Non-empty</param>
        /// <exception cref="System.ArgumentException">Thrown if arg1 and arg2 are the same</exception>
        /// <exception cref="System.ArgumentNullException">Thrown if either arg1 or arg2 are null</exception>
        public static void AssertArgumentNotEquals(object arg1, object arg2, string msg)
        {
            if (arg1 == null)
                throw new ArgumentNullException("arg1");

            if (arg2 == null)
                throw new ArgumentNullException("arg2");

            // Same Equals rule as AssertArgumentEquals, so values of different boxed types always
            // pass.
            if (arg1.Equals(arg2))
                throw new ArgumentException(msg);
        }

        /// <summary>
        /// Asserts that the size of the string is less than or equal to the max length provided
        /// </summary>
        /// <param name="stringArg">The string to check.</param>
        /// <param name="maximumLength">The maximum length.</param>
        /// <param name="msg">The MSG.</param>
        /// <exception cref="System.ArgumentException"> Thrown if the stringArg (if not-null) is more than the maximum length</exception> 
        public static void AssertArgumentLength(string stringArg, int maximumLength, string msg)
        {
            // Null passes this check; only a non-null string longer than the limit fails.
            if ((stringArg != null) && (stringArg.Length > maximumLength))
                throw new ArgumentException(msg);
        }
        /// <summary>
        /// Asserts the size of the string is between the minimum and maximum lengths (inclusive)
        /// </summary>
        /// <param name="stringArg">The written string.</param>
        /// <param name="minimumLength">The minimum length.</param>
        /// <param name="maximumLength">The maximum length.</param>
        /// <param name="msg">The MSG.</param>
        /// <exception cref="System.ArgumentException">
        /// The stringArg can not be empty! with argument stringArg
        /// or the length of stringArg is out of range
        /// </exception>
        public static void AssertArgumentLength(string stringArg, int minimumLength, int maximumLength, string msg)
        {

            // Unlike the single limit overload, null and empty always fail here even when the
            // minimum is zero, and with a fixed message.
            if (string.IsNullOrEmpty(stringArg))
                throw new ArgumentException("stringArg can not be empty", "stringArg");

            int stringLength = stringArg.Length;

            // Both bounds are inclusive; with limits 2 and 5, lengths 2 to 5 pass.
            if ((stringLength < minimumLength) || (stringLength > maximumLength))
                throw new ArgumentException(msg);
        }

        /// <summary>
        /// Asserts that the string is not null or empty
        /// </summary>
        /// <param name="stringArg">The string to check</param>
        /// <param name="msg">The msg.</param>
        /// <exception cref="System.ArgumentException">
        /// Thrown if stringArg is null or empty
        /// </exception>
        public static void AssertArgumentNotNullOrEmpty(string stringArg, string msg)
        {
            // Whitespace only text passes here; use AssertArgumentNotNullOrWhiteSpace to reject
            // it.
            if (string.IsNullOrEmpty(stringArg))
                throw new ArgumentException(msg);
        }

        /// <summary>
        /// Asserts if the string is null, empty or has only whitespaces.
        /// </summary>
        /// <param name="stringArg">The string argument </param>
        /// <param name="msg">The message to show if the assertion fails. </param>
        public static void AssertArgumentNotNullOrWhiteSpace(string stringArg, string msg)
        {
            if (string.IsNullOrWhiteSpace(stringArg))
                throw new ArgumentException(msg);
        }

        /// <summary>
        /// Asserts that the specified arg is not equal to null.
        /// </summary>
        /// <param name="arg">The arg.</param>
        /// <param name="msg">The MSG.</param>
        /// <exception cref="System.ArgumentNullException">Thrown if arg is null.</exception>
        public static void AssertArgumentNotNull(object arg, string msg)
        {
            if (arg == null)
                throw new ArgumentNullException(msg);
        }

        /// <summary>
        /// Asserts that the double argument is between the min and max values inclusive.
        /// </summary>
        /// <param name="doubleArg">The double argument.</param>
        /// <param name="minimumRange">The minimum range.</param>
        /// <param name="maximumRange">The maximum range.</param>
        /// <param name="msg">The MSG.</param>
        /// <exception cref="System.ArgumentOutOfRangeException">Thrown if double Arg is out of range</exception>
        public static void AssertArgumentRange(double doubleArg, double minimumRange, double maximumRange, string msg)
        {
            // NaN fails neither comparison, so it always passes this range check.
            if ((doubleArg < minimumRange) || (doubleArg > maximumRange))
                throw new ArgumentOutOfRangeException(msg);
        }


        /// <summary>
        /// Asserts that the float argument is between the min and max values inclusive.
        /// </summary>
        /// <param name="floatArg">The float argument.</param>
        /// <param name="minimumRange">The minimum range.</param>
        /// <param name="maximumRange">The maximum range.</param>
        /// <param name="msg">The MSG.</param>
        /// <exception cref="System.ArgumentOutOfRangeException">Thrown if floatArg is out of range</exception>
        public static void AssertArgumentRange(float floatArg, float minimumRange, float maximumRange, string msg)
        {
            // As with double, NaN passes because both comparisons are false.
            if ((floatArg < minimumRange) || (floatArg > maximumRange))
                throw new ArgumentOutOfRangeException(msg);
        }


        /// <summary>
        /// Asserts that the int argument is between the min and max values inclusive.
        /// </summary>
        /// <param name="intArg">The int argument.</param>
        /// <param name="minimumRange">The minimum range.</param>
        /// <param name="maximumRange">The maximum range.</param>
        /// <param name="msg">The MSG.</param>
        /// <exception cref="System.ArgumentOutOfRangeException">Thrown if the intArg is out of range</exception>
        public static void AssertArgumentRange(int intArg, int minimumRange, int maximumRange, string msg)
        {
            if ((intArg < minimumRange) || (intArg > maximumRange))
                throw new ArgumentOutOfRangeException(msg);
        }


        /// <summary>
        /// Asserts that the long argument is between the min and max values inclusive.
        /// </summary>
        /// <param name="longArg">The long argument.</param>
        /// <param name="minimumRange">The minimum range.</param>
        /// <param name="maximumRange">The maximum range.</param>
        /// <param name="msg">The MSG.</param>
        /// <exception cref="System.ArgumentOutOfRangeException">Thrown if the longArg is out of range</exception>
        public static void AssertArgumentRange(long longArg, long minimumRange, long maximumRange, string msg)
        {
            if ((longArg < minimumRange) || (longArg > maximumRange))
                throw new ArgumentOutOfRangeException(msg);
        }

        /// <summary>
        /// Asserts that the int argument is less than or equal to the max values inclusive.
        /// </summary>
        /// <param name="intArg">The int argument.</param>
        /// <param name="maximumRange">The maximum range.</param>
        /// <param name="msg">The MSG.</param>
        /// <exception cref="System.ArgumentOutOfRangeException">Thrown if the intArg is out of range</exception>
        public static void AssertArgumentMaxRange(int intArg, int maximumRange, string msg)
        {
            // Only the upper bound is checked; any negative value passes.
            if (intArg > maximumRange)
                throw new ArgumentOutOfRangeException(msg);
        }


        /// <summary>
        /// Asserts that the boolean argument is true.
        /// </summary>
        /// <param name="boolArg">The boolean argument.</param>
        /// <param name="msg">The error message to output if argument is false.</param>
        /// <exception cref="System.ArgumentException">Thrown if boolArg is false</exception>
        public static void AssertArgumentTrue(bool boolArg, string msg)
        {
            if (boolArg == false)
                throw new ArgumentException(msg);
        }


        /// <summary>
        /// Asserts the argument is false.
        /// </summary>
        /// <param name="boolArg">The boolean argument.</param>
        /// <param name="msg">The msg.</param>
        /// <exception cref="System.ArgumentException">Thrwon if the boolArg is true.</exception>
        public static void AssertArgumentFalse(bool boolArg, string msg)
        {
            if (boolArg == true)
                throw new ArgumentException(msg);
        }

        /// <summary>
        /// Asserts the actual type of the argument.
        /// </summary>
        /// <param name="argument">The argument.</param>
        /// <param name="type">The type.</param>
        /// <param name="msg">The msg.</param>
        /// <exception cref="System.ArgumentNullException">Thrown if argument is null</exception>
        /// <exception cref="System.ArgumentException">Thrown if the argument type is different from the supplied type</exception>
        public static void AssertArgumentActualTypeIs(object argument, Type type, string msg)
        {
            if (argument == null)
                throw new ArgumentNullException("argument");

            // Exact type match only; an instance of a derived type fails.
            if (argument.GetType() != type)
                throw new ArgumentException(msg);
        }
    }
}
