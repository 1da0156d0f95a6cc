/*
 * Builds the text of a SELECT statement. Its own item list is the select list, and the INTO, FROM,
 * WHERE, GROUP BY and HAVING clauses are separate statement objects kept in the base class type
 * map, one per interface type. Each clause getter creates an empty clause on first read and stores
 * it. Reading Statement therefore creates any missing clauses, and empty clauses add no text. The
 * clauses are written in a fixed order, and "SELECT " is put in front unless the text already
 * begins with that word.
 */
using System;
using System.Collections.Generic;
using System.Text;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class SelectStatementEntity : SqlStatementEntity, ISELECT
    {
        /// <summary>
        /// Holds the TOP fragment set by a Top overload. It stays empty, and writes nothing, until
        /// one is called.
        /// </summary>
        private String _top = string.Empty;
        public ALL_DISTINCT ALL_DISTINCT { get; set; } = ALL_DISTINCT.NONE;

        public override string Statement
        {
            get
            {
                StringBuilder builder = new StringBuilder();
                // ALL or DISTINCT is written before TOP and the list. The SELECT keyword is
                // inserted in front of both later, giving "SELECT DISTINCT TOP ...".
                builder.Append((ALL_DISTINCT != ALL_DISTINCT.NONE) ? ((ALL_DISTINCT == ALL_DISTINCT.ALL) ? "ALL " : "DISTINCT ") : string.Empty);
                builder.Append(!string.IsNullOrEmpty(_top) ? _top + " " : string.Empty);

                string select_list = GetStatement(OrderedItems);
                builder.Append(!string.IsNullOrEmpty(select_list) ? select_list + " " : string.Empty);

                IINTO into = INTO;
                if (into != null)
                {
                    builder.Append(!string.IsNullOrEmpty(into.Statement) ? into.Statement + " " : string.Empty);
                }
                IFROM from = FROM;
                if (from != null)
                {
                    builder.Append(!string.IsNullOrEmpty(from.Statement) ? from.Statement + " " : string.Empty);
                }
                IWHERE where = WHERE;
                if (where != null)
                {
                    builder.Append(!string.IsNullOrEmpty(where.Statement) ? where.Statement + " " : string.Empty);
                }
                IGROUPBY group_by = GROUPBY;
                if (group_by != null)
                {
                    builder.Append(!string.IsNullOrEmpty(group_by.Statement) ? group_by.Statement + " " : string.Empty);
                }
                IHAVING having = HAVING;
                if (having != null)
                {
                    builder.Append(!string.IsNullOrEmpty(having.Statement) ? having.Statement + " " : string.Empty);
                }

                // The keyword check only runs on non-empty text. When the text is six characters
                // or shorter, the prefix stays empty and "SELECT " is always added. Only text that
                // starts with "select" in any letter case is left as it is.
                if (builder.Length > 0)
                {
                    // наличее слова select.
                    string a = string.Empty;
                    if (builder.Length > 6)
                    {
                        a = builder.ToString().Substring(0, 6);
                    }
                    if (!a.Equals("select", StringComparison.OrdinalIgnoreCase))
                    {
                        builder.Insert(0, "SELECT ");
                    }
                }
                return builder.ToString();
            }
            set {}
        }

        #region Constructor
        public SelectStatementEntity()
        {
        }
        #endregion

        /// <summary>
        /// Создает и возвращает экземпляр объекта select list.
        /// </summary>
        /// <returns>
        /// Экземпляр объекта select list.
        /// </returns>
        public ISelectList CreateSelectList()
        {
            // Returns a new, separate list object. It is not attached to this statement, whose own
            // select list is OrderedItems.
            return new SelectListEntity();
        }

        #region TOP clause
        public void Top(String topExpression)
        {
            // "10" gives "TOP (10) ", and Statement adds one more space. An empty expression gives
            // "TOP ". Each Top call replaces the previous fragment.
            _top = String.Format("{0} {1}", "TOP", (!String.IsNullOrEmpty(topExpression)) ? "(" + topExpression + ") " : String.Empty);
        }

        /// <summary>
        /// The PERCENT argument only chooses this overload; its value is not read. "10" gives "TOP
        /// (10)  PERCENT".
        /// </summary>
        public void Top(String topExpression, PERCENT percent)
        {
            _top = String.Format("{0} {1} {2}", "TOP", (!String.IsNullOrEmpty(topExpression)) ? "(" + topExpression + ") " : String.Empty, "PERCENT");
        }

        /// <summary>
        /// The WITH_TIES argument only chooses this overload. "5" gives "TOP (5)  WITH TIES".
        /// </summary>
        public void Top(String topExpression, WITH_TIES with_ties)
        {
            _top = String.Format("{0} {1} {2}", "TOP", (!String.IsNullOrEmpty(topExpression)) ? "(" + topExpression + ") " : String.Empty, "WITH TIES");
        }

        /// <summary>
        /// Both marker arguments only choose this overload. The text ends with PERCENT followed by
        /// WITH TIES.
        /// </summary>
        public void Top(String topExpression, PERCENT percent, WITH_TIES with_ties)
        {
            _top = String.Format("{0} {1} {2} {3}", "TOP", (!String.IsNullOrEmpty(topExpression)) ? "(" + topExpression + ") " : String.Empty, "PERCENT", "WITH TIES");
        }
        #endregion

        #region SELECT LIST
        public string Select_list
        {
            // Comma-joined text of the select list only, without the keyword or any clauses.
            get { return GetStatement(OrderedItems); }
        }
        /// <summary>
        /// Returns the live list, so items added to it change the rendered statement.
        /// </summary>
        public List<IStatement> SelectList
        {
            get { return OrderedItems; }
        }
        #endregion

        #region INTO CLAUSE
        public IINTO INTO
        {
            // Reading creates and registers an empty INTO clause if none is stored, so it never
            // returns null.
            get
            {
                IINTO _StatementInto = Get<IINTO>();
                if (_StatementInto == null)
                {
                    _StatementInto = new IntoStatementEntity();
                    INTO = _StatementInto;
                }
                return _StatementInto;
            }
            set
            {
                // Stores the value under the INTO key, replacing any earlier clause. It is kept
                // out of OrderedItems, so it is not joined into the select list.
                Add<IINTO>(value, false);
            }
        }
        #endregion

        #region FROM clause
        /// <summary>
        /// Возвращает или задает элемент FROM.
        /// </summary>
        ///
        /// <returns>
        /// Элемент FROM.
        /// </returns>
        public IFROM FROM
        {
            get
            {
                // Same lazy creation as INTO: a FromStatementEntity is made and registered on
                // first read.
                IFROM _StatementFrom = Get<IFROM>();
                if (_StatementFrom == null)
                {
                    _StatementFrom = new FromStatementEntity();
                    FROM = _StatementFrom;
                }
                return _StatementFrom;
            }
            set
            {
                Add<IFROM>(value, false);
            }
        }
        #endregion

        #region WHERE CLAUSE
        public IWHERE WHERE
        {
            get
            {
                // Creates and registers an empty WHERE clause on first read.
                IWHERE _StatementWhere = Get<IWHERE>();
                if (_StatementWhere == null)
                {
                    _StatementWhere = new WhereStatementEntity();
                    WHERE = _StatementWhere;
                }
                return _StatementWhere;
            }
            set
            {
                Add<IWHERE>(value, false);
            }
        }
        #endregion

        #region GROUP BY CLAUSE
        public IGROUPBY GROUPBY
        {
            get
            {
                // Creates and registers an empty GROUP BY clause on first read.
                IGROUPBY _StatementGroupBy = Get<IGROUPBY>();
                if (_StatementGroupBy == null)
                {
                    _StatementGroupBy = new GroupByStatementEntity();
                    GROUPBY = _StatementGroupBy;
                }
                return _StatementGroupBy;
            }
            set
            {
                Add<IGROUPBY>(value, false);
            }
        }
        #endregion

        #region HAVING CLAUSE
        public IHAVING HAVING
        {
            get
            {
                // Creates and registers an empty HAVING clause on first read.
                IHAVING _StatementHaving = Get<IHAVING>();
                if (_StatementHaving == null)
                {
                    _StatementHaving = new HavingStatementEntity();
                    HAVING = _StatementHaving;
                }
                return _StatementHaving;
            }
            set
            {
                Add<IHAVING>(value, false);
            }
        }
        #endregion
    }
}
