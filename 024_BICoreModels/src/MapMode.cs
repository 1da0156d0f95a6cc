/*
 * Base map style: roadmap, satellite, hybrid, terrain or aerial imagery.
 */
namespace BICoreModels
{
    public enum MapMode
    {
        Roadmap,
        Satellite,
        Hybrid,
        Terrain,
        Aerial
    }
}
