/*
 * Represents one SQL request. Statement is a stored string, so its text does not come from the
 * items the builder methods add. The constructors that take a statement also set RequestType by
 * parsing the statement's first word against the enum. Unlike the clause entities, the builder
 * methods here append operators, parentheses and WITH items to OrderedItems in call order, and
 * keep ORDER BY and COMPUTE as lazily created entries in the type map.
 */
#region ========================================================================= USING =====================================
using System.Collections.Generic;
using BICoreModels.Interfaces;
#endregion

namespace BICoreModels.BusinessEntities
{
    public class SqlRequestEntity : SqlStatementEntity, IRequest
    {
        #region ========================================================================= PROPERTIES =====================================

        public RequestType RequestType { get; set; }
        public override string Statement { get; set; } = string.Empty;
        #endregion
        #region ========================================================================= METHODS =====================================

        #region Конструкторы
        public SqlRequestEntity()
        {
        }
        /// <summary>
        /// Requires a non-null statement whose first word is a RequestType name. Otherwise the
        /// parsing step throws.
        /// </summary>
        public SqlRequestEntity(string statement, int timeout)
        {
            Statement = statement;
            CommandTimeout = timeout;
            SetRequestType(statement);
        }

        /// <summary>
        /// Also keeps the select list text and an alias-to-table map alongside the statement.
        /// </summary>
        public SqlRequestEntity(string statement, string sqlSelectList, Dictionary<string,string> mappingAliasTableDictionary, int commandTimeout)
        {
            Statement = statement;
            SqlSelectList = sqlSelectList;
            MappingAliasTableDictionary = mappingAliasTableDictionary;
            CommandTimeout = commandTimeout;
            SetRequestType(statement);
        }
        #endregion

        #region Definitions for various type of request
        public IORDERBY ORDERBY
        {
            // Creates and registers an empty ORDER BY clause on first read. The setter is
            // protected, so outside code can only use the created instance.
            get
            {
                IORDERBY order_by = Get<IORDERBY>();
                if (order_by == null)
                {
                    order_by = new OrderByStatementEntity();
                    ORDERBY = order_by;
                }
                return order_by;
            }
            protected set
            {
                Add<IORDERBY>(value, false);
            }
        }
        /// <summary>
        /// Each call makes a new WITH item and appends it to OrderedItems. It is not stored in the
        /// type map, so repeated calls add several entries.
        /// </summary>
        public void Add_With(string expression_name, ISELECT cteQueryDefinition, params string[] column_name)
        {
            IWITH_CTE with_cte = new WithCteEntity();
            with_cte.Add(expression_name, cteQueryDefinition, column_name);
            Add<IWITH_CTE>(with_cte);
        }

        /// <summary>
        /// Appends the left side, the padded operator and the right side wrapped in parentheses.
        /// For example, a UNION_ALL gives "left UNION ALL (right)".
        /// </summary>
        public void Add(IStatement left_expression, Operator op, IStatement right_expression)
        {
            Add(left_expression);
            Add(GetOp(op));
            Add("(");
            Add(right_expression);
            Add(")");
        }

        public void Add_Operator(Operator op)
        {
            string operat = GetOp(op);

            if (!string.IsNullOrEmpty(operat))
            {
                Add(operat);
            }
        }

        /// <summary>
        /// UNION_ALL needs its own text because the enum name contains an underscore. Every other
        /// operator is written as its enum name with a space on each side.
        /// </summary>
        private string GetOp(Operator op)
        {
            string operat = string.Empty;

            if (op == Operator.UNION_ALL)
            {
                operat = " UNION ALL ";
            }
            else
            {
                operat = " " + op.ToString() + " ";
            }

            return operat;
        }

        public ISELECT CreateSelectClause() => new SelectStatementEntity();

        public ICOMPUTE COMPUTE
        {
            // Creates and registers an empty COMPUTE clause on first read.
            get
            {
                ICOMPUTE compute = Get<ICOMPUTE>();
                if (compute == null)
                {
                    compute = new ComputeStatementEntity();
                    COMPUTE = compute;
                }
                return compute;
            }
            protected set
            {
                Add<ICOMPUTE>(value, false);
            }
        }
        #endregion

        /// <summary>
        /// Takes the first word of the trimmed statement: everything up to the first whitespace, or
        /// the whole text if there is none. The word is then cut at an earlier "(" when that
        /// bracket sits past index 1. For "select(1)" there is no whitespace, the bracket is at 6,
        /// and "select" is parsed. Parsing ignores letter case. A word that is not a RequestType
        /// name makes Enum.Parse throw.
        /// </summary>
        private void SetRequestType(string statement)
        {
            string statement_trimmed = statement.Trim();
            int command_length = 0;
            System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(statement_trimmed, @"\s");
            if (match.Success)
            {
                command_length = match.Index;
            }
            else
            {
                command_length = statement_trimmed.Length;
            }
            int s_head = statement_trimmed.IndexOf('(');
            if (s_head < command_length && s_head > 1)
            {
                command_length = s_head;
            }
            string request_type_str = statement_trimmed.Substring(0, command_length);
            RequestType request_type = (RequestType)System.Enum.Parse(typeof(RequestType), request_type_str, true);
            RequestType = request_type;
        }
        #endregion
    }
}
