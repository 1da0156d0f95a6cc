/*
 * Holds an environment with its data sources keyed by string ID, plus a default flag, short
 * description and color. Each setter calls OnPropertyChanged with the property's name, but only
 * when the property itself is reassigned; adding to or removing from the dictionary makes no such
 * call. DataSourcesKV, GetDataSource and TryGetDataWareHouse all read the same dictionary.
 */
using System.Collections.Generic;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
	public class EnvironmentEntity : EntityBase, IEnvironment
	{
		private IDictionary<string, IDataSource> _dataSources = new Dictionary<string, IDataSource>();
		private bool _isDefault;
		private string _shortDescription;
		private string _color;

		public IDictionary<string, IDataSource> DataSources
		{
			get {
				return _dataSources;
			}
			set {
				_dataSources = value;
				OnPropertyChanged("DataSources");
			}
		}
		public bool IsDefault
		{
			get {
				return _isDefault;
			}
			set {
				_isDefault = value;
				OnPropertyChanged("IsDefault");
			}
		}
		public string ShortDescription
		{
			get {
				return _shortDescription;
			}
			set {
				_shortDescription = value;
				OnPropertyChanged("ShortDescription");
			}
		}
		public string Color
		{
			get {
				return _color;
			}
			set {
				_color = value;
				OnPropertyChanged("Color");
			}
		}
		/// <summary>
		/// Builds a new array of pair entities on each read and has no setter. The values are the
		/// same data source objects held in the dictionary.
		/// </summary>
		public IKeyValueDataSource[] DataSourcesKV
		{
			get {
				var keyValueDataSourcesList = new List<IKeyValueDataSource>();
				foreach (var dataSource in DataSources)
				{
					var keyValueDataSource = new KeyValueDataSourceEntity();
					keyValueDataSource.Key = dataSource.Key;
					keyValueDataSource.Value = dataSource.Value;
					keyValueDataSourcesList.Add(keyValueDataSource);
				}
				return keyValueDataSourcesList.ToArray();
			}
		}

		/// <summary>
		/// Returns null when no data source has that ID, because a failed TryGetValue leaves the
		/// variable at its default.
		/// </summary>
		public IDataSource GetDataSource(string dataSourceId)
		{
			IDataSource dataSource = null;
			DataSources.TryGetValue(dataSourceId, out dataSource);
			return dataSource;
		}

		/// <summary>
		/// Returns the first data source whose IsDatatWareHouse is true, in the dictionary's
		/// enumeration order, or null if none is flagged. When several are flagged, that order
		/// decides which one is returned.
		/// </summary>
		public IDataSource TryGetDataWareHouse()
		{
			foreach (var dataSource in DataSources)
			{
				if (dataSource.Value.IsDatatWareHouse)
				{
					return dataSource.Value;
				}
			}
			return null;
		}

	}

}
