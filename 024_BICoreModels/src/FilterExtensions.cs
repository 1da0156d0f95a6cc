/*
 * Compares a submitted filter set with the persisted one and throws
 * InsufficientUserPermissionsException when a BypassParsing filter's text differs or a persisted
 * filter with a Guid is gone. Filters are trees of group and leaf FilterEntity nodes. GetById
 * searches one tree, and the validators search the five trees of a FiltersEntity in a fixed order:
 * Filter, FilterLock, DashboardFilter, MandatoryFilter, ReportingTreeFilter.
 * ContainsAdvancedFilters flags the same node kinds that ValidateAdvancedFilter inspects.
 */
using BICoreModels.BusinessEntities;
using Shared.Objects;
using System.Linq;

namespace BICoreModels
{
	public static class FilterExtensions
	{
		/// <summary>
		/// Depth-first and pre-order: a node is checked before its children, and the first Guid
		/// match is returned.
		/// </summary>
		public static FilterEntity GetById(this FilterEntity entity, string id)
		{
			if (entity == null || string.IsNullOrEmpty(id)) return null;

			if (entity.Guid == id) return entity;

			foreach (var filter in entity.Filters.OrEmptyIfNull())
			{
				var result = GetById(filter, id);
				if (result != null) return result;
			}

			return null;
		}

        /// <summary>
        /// Rejects a group that is empty or marked BypassParsing, and recurses into the children of
        /// every other group. Leaves that are not BypassParsing, or have an empty Value, pass
        /// without checks.
        /// </summary>
        public static void ValidateAdvancedFilter(this FilterEntity filter, FiltersEntity persistedFilter, FilterArea area)
		{
			if (filter == null)
				return;

			if (filter.Type == FilterTypeEnum.Group)
			{
				if( filter.Filters == null || !filter.Filters.Any() || filter.BypassParsing )
					throw new InsufficientUserPermissionsException();

				foreach( var singleFilter in filter.Filters )
					ValidateAdvancedFilter( singleFilter, persistedFilter, area );
			}
			else if(filter.BypassParsing && !string.IsNullOrEmpty(filter.Value))
			{
                FilterEntity persistedAdvancedFilter = null;
				// With a Guid, the persisted twin is found by searching the five trees in order.
				// Without one, the persisted root for the given area is compared as a whole, and
				// any unlisted area uses Filter.
				if ( !string.IsNullOrEmpty( filter.Guid ) )
				{
					// Used in the case of OLAP filter - we can try to match on guid
					persistedAdvancedFilter = GetById( persistedFilter?.Filter, filter.Guid );
					if ( persistedAdvancedFilter == null )
						persistedAdvancedFilter = GetById( persistedFilter?.FilterLock, filter.Guid );
					if ( persistedAdvancedFilter == null )
						persistedAdvancedFilter = GetById( persistedFilter?.DashboardFilter, filter.Guid );
					if ( persistedAdvancedFilter == null )
						persistedAdvancedFilter = GetById( persistedFilter?.MandatoryFilter, filter.Guid );
                    if (persistedAdvancedFilter == null)
                        persistedAdvancedFilter = GetById(persistedFilter?.ReportingTreeFilter, filter.Guid);
                }
				else if(persistedAdvancedFilter == null)
				{
					// Used in the case of PDFs - we fallback to the whole old advanced filter
					persistedAdvancedFilter = area switch
					{
						FilterArea.FilterLock => persistedFilter?.FilterLock,
						FilterArea.MandatoryFilter => persistedFilter?.MandatoryFilter,
						FilterArea.DashboardFilter => persistedFilter?.DashboardFilter,
                        FilterArea.ReportingTreeFilter => persistedFilter?.ReportingTreeFilter,
                        _ => persistedFilter?.Filter
                    };
                }

                // A leaf with no persisted match compares a null Value with its non-empty Value
                // and throws. Example: submitted Value "x>2" against a persisted "x>1" also
                // throws.
                if( persistedAdvancedFilter?.Value != filter.Value )
					throw new InsufficientUserPermissionsException();
			}
		}

        /// <summary>
        /// Checks a group's direct children only; a nested group goes to the single check as one
        /// node, so only its own Guid is checked.
        /// </summary>
        public static void ValidateFilterRemoval(this FilterEntity persistedFilter, FiltersEntity filters)
		{
			if (persistedFilter != null)
			{
				if (persistedFilter.Type == FilterTypeEnum.Group)
				{
					foreach (var singlePersistedFilter in persistedFilter.Filters.OrEmptyIfNull())
						ValidateSingleFilterRemoval(singlePersistedFilter, filters);
				}
				else
					ValidateSingleFilterRemoval(persistedFilter, filters);
			}
		}

        /// <summary>
        /// A persisted filter with an empty Guid is never checked. Otherwise its Guid must appear
        /// somewhere in the five submitted trees.
        /// </summary>
        public static void ValidateSingleFilterRemoval(this FilterEntity singlePersistedFilter, FiltersEntity filters)
        {
			if (!string.IsNullOrEmpty(singlePersistedFilter.Guid))
			{
				var existingFilter = GetById(filters?.Filter, singlePersistedFilter.Guid);
				if (existingFilter == null) existingFilter = GetById(filters?.FilterLock, singlePersistedFilter.Guid);
				if (existingFilter == null) existingFilter = GetById(filters?.DashboardFilter, singlePersistedFilter.Guid);
				if (existingFilter == null) existingFilter = GetById(filters?.MandatoryFilter, singlePersistedFilter.Guid);
				if (existingFilter == null) existingFilter = GetById(filters?.ReportingTreeFilter, singlePersistedFilter.Guid);
				if (existingFilter == null)
					throw new InsufficientUserPermissionsException();
			}
		}

		public static bool ContainsAdvancedFilters(this FiltersEntity filters)
		{
			if( filters == null ) return false;

			return filters.Filter.ContainsAdvancedFilters()
				|| filters.FilterLock.ContainsAdvancedFilters()
				|| filters.MandatoryFilter.ContainsAdvancedFilters()
                || filters.DashboardFilter.ContainsAdvancedFilters()
                || filters.ReportingTreeFilter.ContainsAdvancedFilters();
		}

		/// <summary>
		/// An empty group or a BypassParsing group counts as advanced, matching the cases where
		/// ValidateAdvancedFilter throws.
		/// </summary>
		public static bool ContainsAdvancedFilters(this FilterEntity filter)
		{
			if (filter == null) return false;
			if (filter.Type == FilterTypeEnum.Group)
			{
				if (filter.Filters == null || !filter.Filters.Any()) return true;
				if (filter.BypassParsing) return true;

				if (filter.Filters.Any(f => f.ContainsAdvancedFilters())) return true;
			}

			return filter.BypassParsing && !string.IsNullOrEmpty(filter.Value);
		}
	}

}
