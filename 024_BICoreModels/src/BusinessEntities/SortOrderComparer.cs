/*
 * Compares cell values as a chosen type and sort direction, so numbers and dates sort by value
 * rather than by character. GenerateComparerByType picks the comparison type from a full .NET type
 * name, and Compare then parses both values, orders them and flips the sign for DESC. Nulls go
 * first in ascending sorts and last in descending ones.
 */
using Shared.Objects;
using System;
using System.Collections.Generic;
using System.Globalization;

namespace BICoreModels.BusinessEntities
{
    public class SortOrderComparer : IComparer<object>
    {
        /// <summary>
        /// Selects the parse branch in Compare; with the parameterless constructor it is null, so
        /// every pair of non-null values compares equal.
        /// </summary>
        private Type _type;
        private SortOrder _order;

        public SortOrderComparer()
        {
        }

        public SortOrderComparer(Type t, SortOrder order)
        {
            _type = t;
            _order = order;
        }

        /// <summary>
        /// Returns negative when a sorts first under the chosen direction, positive when b does,
        /// and 0 for ties, including values that fail to parse.
        /// </summary>
        public int Compare(object a, object b)
        {
            int result = 0;
            // Puts nulls first when ascending and last when descending: with ASC a null a gives
            // -1, with DESC it gives 1.
            int nullToken = (_order == SortOrder.DESC ? -1 : 1);

            if (a != null && b != null)
            {
                // The numeric branches cast both values to string, so non-string values throw
                // InvalidCastException; values that fail to parse leave result at 0 and tie.
                if (_type == typeof(int))
                {
                    int workA;
                    int workB;
                    // NumberStyles.Any lets signs, group separators and currency symbols of the
                    // shared default culture parse.
                    if (int.TryParse((string)a, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, out workA) && int.TryParse((string)b, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, out workB))
                    {
                        if (_order == SortOrder.ASC)
                        {
                            result = workA.CompareTo(workB);
                        }
                        else if (_order == SortOrder.DESC)
                        {
                            // Negating the ascending result reverses the order: for 10 and 9,
                            // CompareTo gives 1 and DESC returns -1, putting 10 first.
                            result = -workA.CompareTo(workB);
                        }
                    }
                }
                else if (_type == typeof(decimal))
                {
                    decimal workA;
                    decimal workB;
                    if (decimal.TryParse((string)a, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, out workA) && decimal.TryParse((string)b, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, out workB))
                    {
                        if (_order == SortOrder.ASC)
                        {
                            result = workA.CompareTo(workB);
                        }
                        else if (_order == SortOrder.DESC)
                        {
                            result = -workA.CompareTo(workB);
                        }
                    }
                }
                else if (_type == typeof(double) || _type == typeof(float))
                {
                    double workA;
                    double workB;
                    if (double.TryParse((string)a, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, out workA) && double.TryParse((string)b, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, out workB))
                    {
                        if (_order == SortOrder.ASC)
                        {
                            result = workA.CompareTo(workB);
                        }
                        else if (_order == SortOrder.DESC)
                        {
                            result = -workA.CompareTo(workB);
                        }
                    }
                }
                else if (_type == typeof(string))
                {
                    // Strings use culture-aware CompareTo rather than numeric order, so 10 sorts
                    // before 9 here, unlike the numeric branches. A non-string value becomes null
                    // and throws on CompareTo.
                    string workA = a as string;
                    string workB = b as string;
                    if (_order == SortOrder.ASC)
                    {
                        result = workA.CompareTo(workB);
                    }
                    else if (_order == SortOrder.DESC)
                    {
                        result = -workA.CompareTo(workB);
                    }
                }
                else if (_type == typeof(long))
                {
                    long workA;
                    long workB;
                    if (long.TryParse((string)a, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, out workA) && long.TryParse((string)b, NumberStyles.Any, CultureSettings.CaltetixDefaultCulture, out workB))
                    {
                        if (_order == SortOrder.ASC)
                        {
                            result = workA.CompareTo(workB);
                        }
                        else if (_order == SortOrder.DESC)
                        {
                            result = -workA.CompareTo(workB);
                        }
                    }

                }
                else
                {
                    DateTime workA;
                    DateTime workB;
                    // Dates are read from ToString, first by general parsing and, if that fails
                    // for either value, as exact yyyyMMdd, so 20200105 and 20191231 compare as
                    // dates. Any other type, or dates that fail both ways, leave result 0.
                    if (_type == typeof(DateTime) && ((DateTime.TryParse(a.ToString(), out workA) && DateTime.TryParse(b.ToString(), out workB)) || (DateTime.TryParseExact(a.ToString(), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, out workA) && DateTime.TryParseExact(b.ToString(), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, out workB))))
                    {
                        if (_order == SortOrder.ASC)
                        {
                            result = workA.CompareTo(workB);
                        }
                        else if (_order == SortOrder.DESC)
                        {
                            result = -workA.CompareTo(workB);
                        }
                    }
                }
            }
            else
            {
                if (a == null && b == null)
                {
                    result = 0;
                }
                else if (a == null)
                {
                    result = -1 * nullToken;
                }
                else if (b == null)
                {
                    result = 1 * nullToken;
                }
            }
            return result;
        }

        /// <summary>
        /// Maps a full type name to a comparer: Int16 and Int32 share the int branch, Single takes
        /// the double branch through float, and unknown names fall back to string comparison. For
        /// example System.Int64 with DESC yields a long comparer that sorts 100 before 20.
        /// </summary>
        public static SortOrderComparer GenerateComparerByType(string fullTypeName, SortOrder order)
        {
            SortOrderComparer comparer = null;

            try
            {
                switch (fullTypeName)
                {
                    case "System.DateTime":
                        comparer = new SortOrderComparer(typeof(DateTime), order);
                        break;
                    case "System.Decimal":
                        comparer = new SortOrderComparer(typeof(decimal), order);
                        break;
                    case "System.Double":
                        comparer = new SortOrderComparer(typeof(double), order);
                        break;
                    case "System.Single":
                        comparer = new SortOrderComparer(typeof(float), order);
                        break;
                    case "System.Int64":
                        comparer = new SortOrderComparer(typeof(long), order);
                        break;
                    case "System.Int32":
                    case "System.Int16":
                        comparer = new SortOrderComparer(typeof(int), order);
                        break;
                    case "System.String":
                        comparer = new SortOrderComparer(typeof(string), order);
                        break;
                    default:
                        comparer = new SortOrderComparer(typeof(string), order);
                        break;
                }
            }
            catch
            {
                comparer = null;
            }

            return comparer;

        }
    }
}
