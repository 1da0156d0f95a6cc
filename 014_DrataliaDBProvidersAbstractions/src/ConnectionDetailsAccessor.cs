/*
 * Bundles two connections, CentralPoint and License; both are required, so every initializer must
 * set them.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public class ConnectionDetailsAccessor
    {
        public required ConnectionDetails CentralPoint { get; init; }
        public required ConnectionDetails License { get; init; }
    }
}
