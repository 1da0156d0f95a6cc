/*
 * Runs an action under a Polly retry policy and then either returns its result or throws the final
 * failure. The async variants get a policy and a fresh Context from a private helper, run the
 * action through ExecuteAndCaptureAsync, and read the captured outcome. The synchronous variants
 * build their policy inline, with no logging or cancellation. A policy retries either on
 * exceptions that match a predicate (a null predicate matches every exception) or on returned
 * values that match one (a null predicate matches none). The wait between tries is either fixed or
 * grows linearly with the attempt number.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.Extensions.Logging;
using Polly;
using Polly.Retry;

namespace Shared.Objects
{
  public static class ThreadUtils
  {
    /// <summary>
    /// The action runs at most retryCount + 1 times: one first try plus retryCount retries, so the
    /// default of 3 allows 4 calls.
    /// </summary>
    public static async Task<T> RetryAsync<T>(Func<Task<T>> action, TimeSpan retryWait, int retryCount = 3, bool increaseRetryWait = false, Func<Exception, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      var (retry, ctx) = GetRetryPolicyAndContext(retryWait, retryCount, increaseRetryWait, exceptionPredicate, logger, cancellationToken);

      // ExecuteAndCaptureAsync does not throw when the action fails; it records the outcome, which
      // is checked below.
      var result = await retry.ExecuteAndCaptureAsync((Context ctx, CancellationToken ct) =>
      {
        // The token is checked before each try, so no further call to the action starts once it is
        // cancelled.
        ct.ThrowIfCancellationRequested();
        return action();
      }, ctx, cancellationToken, true).ConfigureAwait(false);

      // Failure means either the retries ran out while the action was still throwing, or the
      // action threw an exception the predicate rejected, which fails at once with no retry.
      if (result.Outcome == OutcomeType.Failure)
      {
        throw result.FinalException;
      }
      return result.Result;
    }

    /// <summary>
    /// Works like the generic overload, but only success or failure matters because there is no
    /// result.
    /// </summary>
    public static async Task RetryAsync(Func<Task> action, TimeSpan retryWait, int retryCount = 3, bool increaseRetryWait = false, Func<Exception, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      var (retry, ctx) = GetRetryPolicyAndContext(retryWait, retryCount, increaseRetryWait, exceptionPredicate, logger, cancellationToken);

      var result = await retry.ExecuteAndCaptureAsync((Context ctx, CancellationToken ct) =>
      {
        ct.ThrowIfCancellationRequested();
        return action();
      }, ctx, cancellationToken, true).ConfigureAwait(false);

      if (result.Outcome == OutcomeType.Failure)
      {
        throw result.FinalException;
      }
    }

    /// <summary>
    /// Retry the action while its returned value matches the predicate
    /// </summary>
    public static async Task<T> RetryOnReturnedValueAsync<T>(Func<Task<T>> action, TimeSpan retryWait, int retryCount = 3, bool increaseRetryWait = false, Func<T, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      // Despite its name, the predicate here looks at returned values: a result it matches counts
      // as bad and is retried; null makes no result bad.
      var (retry, ctx) = GetRetryOnReturnedValuePolicyAndContext(retryWait, retryCount, increaseRetryWait, exceptionPredicate, logger, cancellationToken);

      var result = await retry.ExecuteAndCaptureAsync((Context ctx, CancellationToken ct) =>
      {
        ct.ThrowIfCancellationRequested();
        return action();
      }, ctx, cancellationToken, true).ConfigureAwait(false);

      if (result.Outcome == OutcomeType.Failure)
      {
        // This policy handles only results, so any exception the action throws fails on the first
        // try without a retry; that is the only case where FinalException is set.
        if (result.FinalException == null)
        {
          return result.FinalHandledResult;
        }
        throw result.FinalException;
      }
      // When the tries run out and the last result still matches, that bad value is returned
      // rather than an exception.
      return result.Result;
    }

    /// <summary>
    /// Retry the action forever until it's successfully executed
    /// </summary>
    public static async Task<T> RetryForeverAsync<T>(Func<Task<T>> action, TimeSpan retryWait, bool increaseRetryWait = false, Func<Exception, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      // With no retry limit, this returns only on success; otherwise it ends with an exception the
      // predicate rejects or with cancellation.
      var (retry, ctx) = GetRetryForeverPolicyAndContext(retryWait, increaseRetryWait, exceptionPredicate, logger, cancellationToken);

      var result = await retry.ExecuteAndCaptureAsync((Context ctx, CancellationToken ct) =>
      {
        ct.ThrowIfCancellationRequested();
        return action();
      }, ctx, cancellationToken, true).ConfigureAwait(false);

      if (result.Outcome == OutcomeType.Failure)
      {
        throw result.FinalException;
      }
      return result.Result;
    }

    /// <summary>
    /// Retry the action forever while its returned value matches the predicate
    /// </summary>
    public static async Task<T> RetryForeverOnReturnedValueAsync<T>(Func<Task<T>> action, TimeSpan retryWait, bool increaseRetryWait = false, Func<T, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      // A matching result is retried without end, and exceptions are never retried.
      var (retry, ctx) = GetRetryForeverReturnedValuePolicyAndContext(retryWait, increaseRetryWait, exceptionPredicate, logger, cancellationToken);

      var result = await retry.ExecuteAndCaptureAsync((Context ctx, CancellationToken ct) =>
      {
        ct.ThrowIfCancellationRequested();
        return action();
      }, ctx, cancellationToken, true).ConfigureAwait(false);

      // Bad results never run out here, so a failure can only come from an exception the action
      // threw.
      if (result.Outcome == OutcomeType.Failure)
      {
        throw result.FinalException;
      }
      return result.Result;
    }

    /// <summary>
    /// The attempt number starts at 1. With a retryWait of 2s and increaseRetryWait set, the waits
    /// are 2s, 4s, 6s; without it, each wait is 2s.
    /// </summary>
    private static (AsyncRetryPolicy, Context) GetRetryPolicyAndContext(TimeSpan retryWait, int retryCount = 3, bool increaseRetryWait = false, Func<Exception, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      // A token that is already cancelled throws here, before any policy is built or the action
      // runs.
      cancellationToken.ThrowIfCancellationRequested();
      // Define our waitAndRetry policy: retry n times, optionally with a linearly growing wait, in case the request fails.
      var retry = Policy
        .Handle<Exception>(ex => exceptionPredicate == null || exceptionPredicate(ex))
        .WaitAndRetryAsync(
          retryCount,
          retryAttempt => increaseRetryWait ? TimeSpan.FromSeconds(retryAttempt * retryWait.TotalSeconds) : retryWait,
          (exception, timespan, c, ctx) =>
          {
            // c is the retry number, starting at 1. With a null logger, nothing is logged.
            logger?.LogWarning(exception, "Retry {RetryCount} after {Delay} due to exception: {Message}", c, timespan,
                exception.Message);
          }
        );

      // Each call gets its own context, so no state is shared between separate retry runs.
      var ctx = new Context("RetryContext");
      // The token is stored in the context under this key. The policies here get the token
      // directly, through the ExecuteAndCaptureAsync argument.
      ctx.Add("CancellationTokenSource", cancellationToken);
      return (retry, ctx);
    }

    private static (AsyncRetryPolicy, Context) GetRetryForeverPolicyAndContext(TimeSpan retryWait, bool increaseRetryWait = false, Func<Exception, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      cancellationToken.ThrowIfCancellationRequested();
      // Define our waitAndRetry policy: retry forever, optionally with a linearly growing wait, in case the request fails.
      var retry = Policy
        .Handle<Exception>(ex => exceptionPredicate == null || exceptionPredicate(ex))
        .WaitAndRetryForeverAsync(
          retryAttempt => increaseRetryWait ? TimeSpan.FromSeconds(retryAttempt * retryWait.TotalSeconds) : retryWait,
          (exception, retryCount, timespan) =>
          {
            // Only retries 1 to 5 are logged; later retries in the endless loop run without
            // logging.
            if (retryCount <= 5)
            {
              logger?.LogWarning(exception, "Retry {RetryCount} after {Delay} due to exception: {Message}", retryCount, timespan, exception.Message);
            }
          }
        );

      var ctx = new Context("RetryContext");
      ctx.Add("CancellationTokenSource", cancellationToken);
      return (retry, ctx);
    }

    private static (AsyncRetryPolicy<T>, Context) GetRetryOnReturnedValuePolicyAndContext<T>(TimeSpan retryWait, int retryCount = 3, bool increaseRetryWait = false, Func<T, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      cancellationToken.ThrowIfCancellationRequested();
      // Define our waitAndRetry policy: retry n times, optionally with a linearly growing wait, in case of a bad result.
      var retry = Policy
        .HandleResult<T>(ex => exceptionPredicate != null && exceptionPredicate(ex))
        .WaitAndRetryAsync(
          retryCount,
          retryAttempt => increaseRetryWait ? TimeSpan.FromSeconds(retryAttempt * retryWait.TotalSeconds) : retryWait,
          (exception, timespan, c, ctx) =>
          {
            // The same limit applies here: only the first five retries are logged, and the bad
            // value itself is not included.
            if (c <= 5)
            {
              logger?.LogWarning("Retry {RetryCount} after {Delay} due to bad result", c, timespan);
            }
          }
        );

      var ctx = new Context("RetryContext");
      ctx.Add("CancellationTokenSource", cancellationToken);
      return (retry, ctx);
    }

    private static (AsyncRetryPolicy<T>, Context) GetRetryForeverReturnedValuePolicyAndContext<T>(TimeSpan retryWait, bool increaseRetryWait = false, Func<T, bool> exceptionPredicate = default, ILogger logger = default, CancellationToken cancellationToken = default)
    {
      cancellationToken.ThrowIfCancellationRequested();
      // Define our waitAndRetry policy: retry forever, optionally with a linearly growing wait, in case of a bad result.
      var retry = Policy
        .HandleResult<T>(ex => exceptionPredicate != null && exceptionPredicate(ex))
        .WaitAndRetryForeverAsync(
          retryAttempt => increaseRetryWait ? TimeSpan.FromSeconds(retryAttempt * retryWait.TotalSeconds) : retryWait,
          (exception, retryCount, timespan) =>
          {
            // Unlike the exception-based forever policy, this one logs every retry without limit.
            logger?.LogWarning("Retry {RetryCount} after {Delay} due to bad result", retryCount, timespan);
          }
        );

      var ctx = new Context("RetryContext");
      ctx.Add("CancellationTokenSource", cancellationToken);
      return (retry, ctx);
    }

    /// <summary>
    /// This synchronous form has no logger and no token, and it blocks the calling thread during
    /// each wait.
    /// </summary>
    public static T Retry<T>(Func<T> action, TimeSpan retryWait, int retryCount = 3, bool increaseRetryWait = false, Func<Exception, bool> exceptionPredicate = default)
    {
      // Define our waitAndRetry policy: retry n times, optionally with a linearly growing wait, in case the request fails.
      var retry = Policy
        .Handle<Exception>(ex => exceptionPredicate == null || exceptionPredicate(ex))
        .WaitAndRetry(
          retryCount,
          retryAttempt => increaseRetryWait ? TimeSpan.FromSeconds(retryAttempt * retryWait.TotalSeconds) : retryWait
        );

      // As in the async forms, the outcome is captured instead of thrown, then inspected.
      var result = retry.ExecuteAndCapture(action);

      if (result.Outcome == OutcomeType.Failure)
      {
        throw result.FinalException;
      }
      return result.Result;
    }

    /// <summary>
    /// Works like Retry&lt;T&gt;, but for an action that returns nothing.
    /// </summary>
    public static void Retry(Action action, TimeSpan retryWait, int retryCount = 3, bool increaseRetryWait = false, Func<Exception, bool> exceptionPredicate = default)
    {
      // Define our waitAndRetry policy: retry n times, optionally with a linearly growing wait, in case the request fails.
      var retry = Policy
        .Handle<Exception>(ex => exceptionPredicate == null || exceptionPredicate(ex))
        .WaitAndRetry(
          retryCount,
          retryAttempt => increaseRetryWait ? TimeSpan.FromSeconds(retryAttempt * retryWait.TotalSeconds) : retryWait
        );

      var result = retry.ExecuteAndCapture(action);

      if (result.Outcome == OutcomeType.Failure)
      {
        throw result.FinalException;
      }
    }
  }

  /// <summary>
  /// Holds a single settable value; a default instance holds default(T).
  /// </summary>
  public struct EnumWrapper<T>
  {
    public T Value { get; set; }
  }
}
