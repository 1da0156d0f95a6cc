/*
 * Base for the SQL statement builders. It keeps two stores. OrderedItems holds the parts of a
 * statement in the order they are added. A private map holds one object per type key, which the
 * clause properties use for their INTO, FROM, WHERE and similar clauses. Derived classes render
 * Statement from these stores using the joining helpers: GetStatement joins with commas, and
 * GetContent joins with spaces.
 */
#region ========================================================================= USING =====================================
using System;
using System.Linq;
using System.Collections.Generic;
using System.Text;
using System.Text.Json.Serialization;
using BICoreModels.Interfaces;
#endregion

namespace BICoreModels.BusinessEntities
{
    public abstract class SqlStatementEntity : EntityBase, IStatement
    {

        #region ========================================================================= FIELDS =====================================
        /// <summary>
        /// Keyed by the generic type argument used at the call, such as an interface type, so each
        /// key holds only one object.
        /// </summary>
        private readonly Dictionary<Type, object> _items = new Dictionary<Type, object>();
        #endregion
        #region ========================================================================= PROPERTIES =====================================
        public abstract string Statement { get; set; }
        public bool Enabled { get; set; }
        public bool Visible { get; set; }
        public List<IStatement> OrderedItems { get; set; } = new List<IStatement>();

        public int CommandTimeout { get; set; }

        public Dictionary<string, string> MappingAliasTableDictionary { get; set; } = new Dictionary<string, string>();

        /// <summary>
        /// Each non-empty item statement is followed by one space, and null items are skipped. For
        /// items "a", null and "b" the result is "a b ".
        /// </summary>
        protected string OrderedSatement
        {
            get
            {
                StringBuilder builder = new StringBuilder();
                foreach (var item in OrderedItems)
                {
                    string sql_statement = (item != null ? item.Statement : string.Empty);
                    builder.AppendFormat("{0}", !string.IsNullOrEmpty(sql_statement) ? sql_statement + " " : string.Empty);
                }
                return builder.ToString();
            }
        }

        public string SqlSelectList { get; set; } = string.Empty;
        public string ProcessedCommandText { get; set; } = string.Empty;
        #endregion
        #region ========================================================================= METHODS =====================================
        #region Конструкторы
        protected SqlStatementEntity()
        {
        }
        #endregion
        #region Статические методы интерфейса
        /// <summary>
        /// Matches when the two values print the same text. Its parameters have the shape of
        /// System.Reflection.TypeFilter.
        /// </summary>
        public static bool InterfaceFilter(Type typeObj, Object criteriaObj)
        {
            if (typeObj.ToString() == criteriaObj.ToString())
            {
                return true;
            }
            return false;
        }
        #endregion
        #region Добавление элементов
        /// <summary>
        /// Null is ignored, so the list never gains a null through this overload.
        /// </summary>
        public virtual void Add(IStatement statement)
        {
            IStatement item = statement;
            if (item != null)
            {
                OrderedItems.Add(item);
            }
        }

        /// <summary>
        /// Only elements that are ItemStatementEntity instances are appended. Any other IStatement
        /// in the array is passed over without notice.
        /// </summary>
        public virtual void Add(params IStatement[] statementList)
        {
            if (statementList != null)
            {
                if (statementList.Length > 0)
                {
                    foreach (ItemStatementEntity item in statementList.OfType<ItemStatementEntity>())
                    {
                        OrderedItems.Add(item);
                    }
                }
            }
        }

        /// <summary>
        /// Always appends a text item, even for a null or empty string.
        /// </summary>
        public virtual void Add(string statement)
        {
            ItemTextEntity item = new ItemTextEntity(statement);
            OrderedItems.Add(item);
        }
        /// <summary>
        /// Appends one text item per string, in array order. A null or empty array adds nothing.
        /// </summary>
        public virtual void Add(params string[] expression)
        {
            ItemTextEntity item = null;
            if (expression != null)
            {
                if (expression.Length > 0)
                {
                    foreach (string t in expression)
                    {
                        item = new ItemTextEntity(t);
                        OrderedItems.Add(item);
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Wraps the statement in a new item as "(", statement, ")" and appends that single item,
        /// so the parentheses stay with the expression.
        /// </summary>
        public virtual void AddExpression(IStatement statement)
        {
            IStatement result = new ItemStatementEntity();
            result.Add("(");
            result.Add(statement);
            result.Add(")");
           
            Add(result);
        }
        public virtual void AddExpression(params IStatement[] statement)
        {
            IStatement result = new ItemStatementEntity();

            result.Add("(");
            result.Add(statement);
            result.Add(")");

            Add(result);
        }
        #region Шаблонные методы добавления и получения обьекта
        protected void Add<T>(T statement) where T : IStatement
        {
            Add((IStatement)statement);
        }

        /// <summary>
        /// Appends each element through the single-item path. It then also records the whole array
        /// in the type map under the array type.
        /// </summary>
        protected void Add<T>(params T[] statementList) where T : IStatement
        {
            if (statementList != null)
            {
                if (statementList.Length > 0)
                {
                    foreach (T item in statementList)
                    {
                        Add<T>(item);
                    }

                    Add(statementList, false);
                }
            }
        }
        /// <summary>
        /// When the key already exists, the stored object is replaced and the method returns at
        /// once. addToList therefore only has an effect the first time a type is stored, and a
        /// replaced clause stays wherever it was in OrderedItems.
        /// </summary>
        protected void Add<T>(T statement, bool addToList)
        {
            if (_items.ContainsKey(typeof(T)))
            {
                _items[typeof(T)] = statement;
                return;
            }
            _items.Add(typeof(T), statement);

            if (addToList)
            {
                IStatement item = statement as IStatement;
                if (item != null)
                {
                    Add(item);
                }
            }
        }
        /// <summary>
        /// Returns the default value, null for interfaces, when nothing is stored under the type.
        /// The clause getters use this to decide when to create a clause.
        /// </summary>
        protected T Get<T>()
        {
            T item;
            item = default;
            if (_items.ContainsKey(typeof(T)))
            {
                item = (T)_items[typeof(T)];
            }
            return item;
        }
        #endregion

        #region Получение содержимого
        /// <summary>
        /// Appends ", " after each item, then deletes only the last comma, so the result keeps a
        /// trailing space: "a", "b" gives "a, b ". A null element throws when its Statement is
        /// read.
        /// </summary>
        protected string GetStatement(params IStatement[] list)
        {
            StringBuilder output = new StringBuilder();
            if (list != null)
            {
                if (list.Length > 0)
                {
                    foreach (IStatement item in list)
                    {
                        output.Append(item.Statement);
                        output.Append(", ");
                    }
                    // Удаляем лишнюю ',' на конце
                    output.Remove(output.Length - 2, 1);
                }
            }
            return output.ToString();
        }
        /// <summary>
        /// Same joining rule as above, for a typed list.
        /// </summary>
        protected string GetStatement<T>(List<T> list) where T : IStatement
        {
            StringBuilder output = new StringBuilder();
            if (list != null)
            {
                if (list.Count > 0)
                {
                    foreach (T item in list)
                    {
                        IStatement stmnt = (IStatement)item;
                        output.Append(stmnt.Statement);
                        output.Append(", ");
                    }
                    // Удаляем лишнюю ',' на конце
                    output.Remove(output.Length - 2, 1);
                }
            }
            return output.ToString();
        }

        /// <summary>
        /// Joins strings with the same rule. Null strings add nothing but still take a comma slot.
        /// </summary>
        protected string GetStatement(params string[] list)
        {
            StringBuilder output = new StringBuilder();
            if (list != null)
            {
                if (list.Length > 0)
                {
                    foreach (string text in list)
                    {
                        output.Append(text);
                        output.Append(", ");
                    }
                    // Удаляем лишнюю ',' на конце
                    output.Remove(output.Length - 2, 1);
                }
            }
            return output.ToString();
        }

        /// <summary>
        /// Joins with single spaces and removes the final space, so "a", "&gt;", "1" gives "a &gt;
        /// 1".
        /// </summary>
        protected string GetContent(List<IStatement> list)
        {
            StringBuilder output = new StringBuilder();
            if (list != null)
            {
                if (list.Count > 0)
                {
                    foreach (IStatement item in list)
                    {
                        IStatement stmnt = (IStatement)item;
                        output.Append(stmnt.Statement);
                        output.Append(' ');
                    }
                    // Удаляем лишний ' ' на конце
                    output.Remove(output.Length - 1, 1);
                }
            }
            return output.ToString();
        }
        #endregion

        #endregion
    }
}
