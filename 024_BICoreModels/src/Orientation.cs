/*
 * Page orientation: portrait or landscape, with Portrait as the default.
 */
namespace BICoreModels
{
    public enum Orientation
    {
        Portrait,
        Landscape
    }
}
