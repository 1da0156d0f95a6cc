/*
 * Event delegate whose arguments are typed by the entity type parameter.
 */
namespace BICoreModels.Interfaces
{
    public delegate void EntityEventHandler<TEntity>(object sender, EntityEventArgs<TEntity> e);
}
