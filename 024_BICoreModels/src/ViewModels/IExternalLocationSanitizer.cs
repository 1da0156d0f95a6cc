/*
 * Sanitizes a location, or desanitizes one location using another; the generic form is
 * contravariant and limited to class types.
 */
namespace BICoreModels.ViewModels
{
    public interface IExternalLocationSanitizer
    {
        void Sanitize(BaseExternalLocationViewModel location);
        void Desanitize(BaseExternalLocationViewModel to, BaseExternalLocationViewModel from);
    }

    public interface IExternalLocationSanitizer<in T> : IExternalLocationSanitizer where T : class
    {
        void Sanitize(T location);
        void Desanitize(T to, T from);
    }
}
