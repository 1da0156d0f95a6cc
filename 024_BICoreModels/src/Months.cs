/*
 * Flag set of months, one bit each from January (1) to December (2048); All is -1, every bit set,
 * so it contains each month.
 */
using System;

namespace BICoreModels
{
    [Flags]
    public enum Months
    {
        None = 0,
        January = 1,
        February = 2,
        March = 4,
        April = 8,
        May = 16,
        June = 32,
        July = 64,
        August = 128,
        September = 256,
        October = 512,
        November = 1024,
        December = 2048,
        All = -1
    }
}
