/*
 * A whole SQL request statement: a RequestType, a factory for SELECT clauses, ORDER BY and COMPUTE
 * parts, common table expressions through Add_With, and operators between statements.
 */
namespace BICoreModels.Interfaces
{
    using System.ComponentModel.DataAnnotations;
    using System.Text.Json.Serialization;
    using Newtonsoft.Json;

    public interface IRequest : IStatement
    {
        public RequestType RequestType { get; set; }

        public ISELECT CreateSelectClause();

        public IORDERBY ORDERBY { get; }

        public ICOMPUTE COMPUTE { get; }

        public void Add_With(string expression_name, ISELECT cteQueryDefinition, params string[] column_name);

        /// <summary>
        /// Combines two statements with an Operator; Add_Operator adds an operator on its own.
        /// </summary>
        public void Add(IStatement left_expression, Operator op, IStatement right_expression);

        public void Add_Operator(Operator op);
    }
}
