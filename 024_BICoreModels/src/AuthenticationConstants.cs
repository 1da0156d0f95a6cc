/*
 * Shared limits for failed password attempts: a count of 4 and a one-hour TimeSpan.
 */
using System;

namespace BICoreModels
{
    public static class AuthenticationConstants
    {
        public const int MAX_FAILED_PASSWORD_ATTEMPT_COUNT = 4;
        public static readonly TimeSpan TIME_BETWEEN_FAILED_PASSWORD_ATTEMPTS = TimeSpan.FromHours(1);
    }
}
