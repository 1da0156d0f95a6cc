using Dratalia.DBProviders.Abstractions;
using System;
using System.Linq;

namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// Capability flags that query building reads to decide which SQL features a provider can be
    /// given.
    /// </summary>
    public interface IConnectionInformationProperties
    {
        ProviderConnectionType Type { get; }

        /// <summary>
        /// The provider supports schemas, call Schemas to retrieve the list.
        /// </summary>
        bool SupportsSchemas { get; set; }

        /// <summary>
        /// The provider supports creation of schemas via Seed.
        /// </summary>
        bool CanCreateSchema { get; set; }

        /// <summary>
        /// Is used in conjunction with SupportsParameters, when true it gets parameters from sql generated.
        /// </summary>
        bool SupportsJoins { get; set; }

        /// <summary>
        /// The provider supports aggregate functions in the query.
        /// </summary>
        bool SupportsGroupBy { get; set; }

        /// <summary>
        /// To ignore the quotes in potentially cross connection queries.
        /// </summary>
        bool SupportsQuotes { get; set; }

        /// <summary>
        /// Is used in conjunction with SupportsJoins, when true it gets parameters from sql generated.
        /// </summary>
        bool SupportsParameters { get; set; }
    }

    /// <summary>
    /// Adds the dialect settings used to generate SQL for template-driven providers.
    /// </summary>
    public interface ITemplateInformationProperties : IConnectionInformationProperties
    {
        /// <summary>
        /// Does the database engine support ordering of results with the order by keyword.
        /// </summary>
        bool SupportsOrderBy { get; set; }

        /// <summary>
        /// Wildcard used in like query expressions. Ex. LIKE CONCAT('%' , {0},'%')
        /// </summary>
        string WildCardInLikeExpression { get; set; }

        /// <summary>
        /// Beginning and ending characters of a string constant. Ex. 1,1
        /// 1,1= single quotes
        /// 2,2 = double quotes
        /// 3,3 = parentheses
        /// </summary>
        ProviderQuotes StringConstantDelimiters { get; set; }

        /// <summary>
        /// Top                                     Example: 			SELECT	TOP X
        /// Limit                                   Example: 			LIMIT {X}
        /// Where row &lt;&#61; X                            Example: 			WHERE ROW_NUMBER() OVER(ORDER BY col1) &lt;&#61; {X}
        /// For XML Path('')                        Example: 			FOR XML Path('')
        /// LIMIT [offset,]X                        Example:			    LIMIT {X}
        /// OFFSET offset LIMIT X		            Example: 			LIMIT {X}
        /// OFFSET X {ROW | ROWS}	                Example: 			LIMIT {X}
        /// FETCH FIRST X ROWS ONLY (default)       Example: 			LIMIT {X}
        /// SET ROWCOUNT X          (default)       Example: 			LIMIT {X}
        /// </summary>
        ResultSetLimit ResultSetLimit { get; set; }

        /// <summary>
        /// Configuration of table aliases, supporting custom aliases or an increment prefix.
        /// </summary>
        SqlAlias TablesAlias { get; set; }

        /// <summary>
        /// Configuration of column aliases, supporting custom aliases or an increment prefix.
        /// </summary>
        SqlAlias ColumnsAlias { get; set; }

        /// <summary>
        /// Beginning and ending characters to delimit column names and table names. Ex. 1,1
        /// </summary>
        ProviderQuotes Delimiters { get; set; }

        /// <summary>
        /// User configurable literal for 'null' in sql statements.
        /// </summary>
        string NullExpression { get; set; }

        /// <summary>
        /// User configurable literal for 'not null' in sql statements.
        /// </summary>
        string NotNullExpression { get; set; }
    }
}
