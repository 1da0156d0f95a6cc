/*
 * A data source record that adds only a short description to what EntityBase provides, for use
 * where the full connection settings are not needed.
 */
using System.ComponentModel.DataAnnotations.Schema;
using BICoreModels.Enums;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class DataSourceHeaderEntity : EntityBase, IDataSourceHeader
    {

        public string ShortDescription { get; set; }

    }
}
