namespace Wix.Common.UI
{
    /// <summary>
    /// Base Wix variable.
    /// </summary>
    public interface IWixVariable
    {
        string VariableName { get; }
    }

    /// <summary>
    /// Base typed wix variable.
    /// </summary>
    /// <typeparam name="T">Variable type.</typeparam>
    public interface IWixVariable<T> : IWixVariable
    {
        T Get();

        /// <summary>
        /// Returns whether the engine accepted the new value.
        /// </summary>
        bool Set(T value);
    }
}
