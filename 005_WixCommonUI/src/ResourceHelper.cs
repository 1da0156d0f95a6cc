using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Resources;

namespace Wix.Common.UI
{
    /// <summary>
    /// Looks up localised texts by key, in the current culture, across the registered resource
    /// managers (the first that holds the key wins). A culture change notifies every binding.
    /// </summary>
    public class ResourceHelper : INotifyPropertyChanged
    {
        private readonly List<ResourceManager> _resourceManagers = [];
        private CultureInfo _currentCulture;

        public static ResourceHelper Instance { get; } = new ResourceHelper();

        public event PropertyChangedEventHandler PropertyChanged;

        public CultureInfo CurrentCulture
        {
            get => _currentCulture;
            set
            {
                if (Equals(_currentCulture, value))
                {
                    return;
                }

                _currentCulture = value;
                // An empty name tells bindings that every property, the indexer included, changed.
                PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(string.Empty));
            }
        }

        /// <summary>
        /// Null when no registered resource holds the key; an empty key is returned as it is.
        /// </summary>
        public string this[string key]
        {
            get
            {
                if (string.IsNullOrEmpty(key))
                {
                    return key;
                }

                foreach (var resourceManager in _resourceManagers)
                {
                    var value = resourceManager.GetString(key, _currentCulture);
                    if (value != null)
                    {
                        return value;
                    }
                }
                return null;
            }
        }

        public void RegisterResourceManager(ResourceManager resourceManager)
        {
            if (!_resourceManagers.Contains(resourceManager))
            {
                _resourceManagers.Add(resourceManager);
            }
        }
    }
}
