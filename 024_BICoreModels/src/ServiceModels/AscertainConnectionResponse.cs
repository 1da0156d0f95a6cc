/*
 * Holds the outcome of a connection check: a result flag, the admin flag and culture, a central
 * point, the user entity, the license, and the reconnection and eviction flags.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class AscertainConnectionResponse
    {
        public bool AscertainConnectionResult { get; set; }

        public bool IsAdmin { get; set; }

        public string Culture { get; set; }

        public ICentralPoint CentralPoint { get; set; }

        public UserEntity UserEntity { get; set; }

        public DrataliaLicense License { get; set; }

        public bool IsReconnected { get; set; }

        public bool IsEvictionNeeded { get; set; }

        public AscertainConnectionResponse()
        {
        }
    }
}
