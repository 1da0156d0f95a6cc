using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
	/// <summary>
	/// This object is to represent a Process
	/// </summary>
	
	public class ProcessEntity : EntityBase, IProcess
	{

        private ConcurrentDictionary<string, IProcessField> _processFieldDictionary;

        /// <summary>
        /// Anchored with ^ and $, so a name matches only when it is a whole keyword and not when it
        /// contains one.
        /// </summary>
        public const string RESERVED_WORDS = "^(ORDER|GROUP|DESC|HAVING|UPDATE|SELECT|INSERT|DELETE)$";

        public string Restrictions { get; set; }

        public bool SaveCalculatedField { get; set; }

		#region Constructor
		/// <summary>
		/// Initialise une nouvelle instance de la classe <see cref="ProcessEntity"/>
		/// </summary>
		public ProcessEntity() 
		{
			Initialize();
		}

		/// <summary>
		/// Initialise cet objet
		/// </summary>
		public void Initialize()
		{
            // Set each time Initialize runs, so calling it again both resets all collections and
            // restarts the cache time.
            this.CachedTime = DateTime.Now;
            this.Variables = new List<IProcessVariable>();
            this.Joins = new List<IProcessJoin>();
            this.Triggers = new List<IProcessTrigger>();
            this.AppLinks = new List<IProcessAppLink>();
            this.OnOpen = new ProcessOnOpenEntity();
            this.MatrixHeader = new ProcessMatrixHeaderEntity();
            this.Performance = new ProcessPerformanceEntity();
            this.Olap = new ProcessOlapEntity();
            this.AddInForExcel = new ProcessAddInForExcelEntity();
            this.Layout = new ProcessLayoutEntity();
            this.Tables = new List<IProcessTable>();
            this.Fields = new List<IProcessField>();
            this.MandatoryNavLinkParameters = new List<string>();
            this.SelectionPages = new List<IProcessSelectionPage>();
            this.MeasureSubGroups = new List<IDimMeasSubGroup>();
            this.DimensionSubGroups = new List<IDimMeasSubGroup>();
            this.DescriptionSubGroups = new List<IDimMeasSubGroup>();
            this.StoredProcedure = new ProcessStoredProcedureEntity();
            this.ParametersPage = new ProcessParametersPageEntity();
        }
		#endregion

        #region Properties
        public DateTime CachedTime { get; set;}
        public IProcessAddInForExcel AddInForExcel { get; set;}
		/// <summary>
		/// Obtient ou définit le DataSourceId
		/// </summary>
		public string DataSourceId { get; set;}
				
		/// <summary>
		/// Obtient ou définit le dernier DernierAccès
		/// </summary>
        public DateTime LastAccessedDate { get; set; }
		
		/// <summary>
		/// Obtient ou définit le DistinctSelection
		/// </summary>
		public int DistinctSelection { get; set;}
		
		/// <summary>
		/// Obtient ou définit le parent du GroupBySelection
		/// </summary>
		public int GroupBySelection { get; set;}
		
		/// <summary>
		/// Obtient ou définit le layout
		/// </summary>
		public IProcessLayout Layout { get; set;}
		
		/// <summary>
		/// Obtient ou définit le enrollment header
		/// </summary>
		public IProcessMatrixHeader MatrixHeader { get; set; }
		
		/// <summary>
		/// Obtient ou définit le arbre
		/// </summary>
		public IProcessOlap Olap { get; set;}
		
		/// <summary>
		/// Obtient ou définit le uverture
		/// </summary>
		public IProcessOnOpen OnOpen { get; set;}
		
		/// <summary>
		/// Obtient ou définit le performance
		/// </summary>
		public IProcessPerformance Performance { get; set;}
		
		
		/// <summary>
		/// Obtient ou définit le ProcessId
		/// </summary>
		public string ProcessId { get; set;}
		
		/// <summary>
		/// Obtient ou définit le roundoff après le decimal
		/// </summary>
		public int RoundOnDataLen { get; set;}
		
		/// <summary>
		/// Obtient ou définit le mise à jour feuille ? 
		/// </summary>
		public int UpdateableWorksheet { get; set;}

        public int OnOpenSelectionPage { get; set; }
		
				
		/// <summary>
		/// Obtient ou définit le variables
		/// </summary>
		public List<IProcessVariable> Variables { get; set;}
		
		/// <summary>
		/// Obtient ou définit le CustomGraphColors
		/// </summary>
		public int CustomGraphColors { get; set;}
		
		/// <summary>
		/// Obtient ou définit le joins
		/// </summary>
		public List<IProcessJoin> Joins { get; set;}

        /// <summary>
        /// Obtient ou définit le trigger
        /// </summary>
        public List<IProcessTrigger> Triggers { get; set; }

        public List<IProcessAppLink> AppLinks { get; set; }
		
		/// <summary>
		/// Obtient ou définit le DateCréation
		/// </summary>
		public DateTime CreatedDate { get; set; }


        public string LastUpdatedBy { get; set; } = string.Empty;

        private string _processOrderBy = string.Empty;

		public DateTime LastUpdatedDate { get; set; }

        public string ProcessWhere { get; set; } = string.Empty;

        public string ReturnFieldForPrompt { get; set; } = string.Empty;

        public string FactTableName { get; set; } = string.Empty;

        public string FactTableAlias { get; set; } = string.Empty;

        public string PromptNick { get; set; } = string.Empty;
		
		/// <summary>
		/// Obtient ou définit le pourcentage du Zoom table du GenDesign
		/// </summary>
		public double TableZoomPourcent { get; set; }
		
		/// <summary>
		/// Obtient ou définit le pourcentage du Zoom des champs du designer
		/// </summary>
		public double FieldZoomPercent { get; set; }
		
		/// <summary>
		/// Obtient ou définit la liste des tables
		/// </summary>
		public List<IProcessTable> Tables { get; set; }
		
		/// <summary>
		/// Obtient ou définit la liste des fields
		/// </summary>
		public List<IProcessField> Fields { get; set; }
		
		/// <summary>
		/// Obtient or sets the mandatory navigation link parameters for selection.
		/// </summary>
	    public List<string> MandatoryNavLinkParameters { get; set; }

		/// <summary>
		/// Obtient ou définit le use cache
		/// </summary>
        public int UseCache { get; set; }

		/// <summary>
		/// Obtient ou définit le base on process ID
		/// </summary>
        public string BaseOnProcessId { get; set; }

        /// <summary>
        /// Obtient ou définit the process that was used to create this process through a process Copy
        /// </summary>
        public string CopiedFromProcessId { get; set; }

		/// <summary>
		/// Obtient ou définit le selection pages
		/// </summary>
		public List<IProcessSelectionPage> SelectionPages { get; set; }

		/// <summary>
		/// Gets or sets the stored procedure definition.
		/// </summary>
		public IProcessStoredProcedure StoredProcedure { get; set; }

        public IProcessParametersPage ParametersPage { get; set; }

        /// <summary>
		/// Gets or sets the additional script added by the user.
		/// </summary>
        public List<string> ProcessScripts { get; set; }

        public List<IDimMeasSubGroup> MeasureSubGroups { get; set; }

        public List<IDimMeasSubGroup> DimensionSubGroups { get; set; }

        public List<IDimMeasSubGroup> DescriptionSubGroups { get; set; }

        /// <summary>
        /// Builds the from clause with &lt;&lt;name&gt;&gt; markers in place of aliases and fixed
        /// SQL Server style for specific values; tables used by no join are added comma-separated.
        /// </summary>
        public string ProcessFromWithAllias
        {
            get
            {
                var tableTo = string.Empty;

                var fromStm = new StringBuilder();

                fromStm.Append("@LIB_");
                fromStm.Append(this.FactTableName);
                fromStm.Append(" <<");
                fromStm.Append(this.FactTableName);
                fromStm.Append(">> ");
                foreach (ProcessJoinEntity join in Joins)
                {
                    fromStm.Append(' ');
                    fromStm.Append(join.JoinType.ToString());
                    fromStm.Append(" JOIN @LIB_");
                    fromStm.Append(join.JoinTableName);
                    fromStm.Append(" <<");
                    fromStm.Append(join.JoinTableName);
                    fromStm.Append(">> ON ");

                    tableTo = string.Empty;
                    foreach (ProcessJoinLineEntity joinLine in join.JoinLines)
                    {
                        if (!string.IsNullOrEmpty(tableTo)) 
                            tableTo += " and ";
                        // Names here are not quoted, unlike GetProcessFrom.
                        tableTo = tableTo + " " + joinLine.FromTableAlias.Trim() + "." + joinLine.FromField + " = " + joinLine.ToTableAlias.Trim() + "." + joinLine.ToField;
                    }
                    foreach (SpecificValueJoinEntity svi in join.SpecificValues)
                    {
                        if (!string.IsNullOrEmpty(tableTo))
                            tableTo += " and ";

                        tableTo = tableTo + " " + svi.ToSqlString(DataSourceType.SQLSERVER, FieldDelimiter.None);
                    }

                    fromStm.Append(tableTo);
                }
                var hasJoin = false;
                foreach (var tbl in this.Tables)
                {
                    // Tables are matched by name only, so a second alias of a joined table is not
                    // added again here.
                    if (tbl.TableName != this.FactTableName)
                    {
                        hasJoin = false;
                        foreach (ProcessJoinEntity hjoin in this.Joins)
                        {
                            if (tbl.TableName == hjoin.JoinTableName)
                            {
                                hasJoin = true;
                                break;
                            }
                        }
                        if (!hasJoin)
                        {
                            fromStm.Append(",@LIB_");
                            fromStm.Append(tbl.TableName);
                            fromStm.Append(" <<");
                            fromStm.Append(tbl.TableName);
                            fromStm.Append(">>");
                        }
                    }
                }
                return fromStm.ToString();
            }//get
        }//ProcessFromWithAllias

        /// <summary>
        /// Example: fields A asc and B desc give "t.A ASC,t.B DESC" in field order; empty when no
        /// field has a prompt sort.
        /// </summary>
        public string ProcessOrderBy
        {
            get
            {
                var orderFld = string.Empty;
                foreach (ProcessFieldEntity proFld in Fields)
                {
                    if (proFld.SortOrderForPrompt != SortOrder.NONE)
                    {
                        if (!string.IsNullOrEmpty(orderFld))
                            orderFld += ",";
                        orderFld = orderFld + proFld.TableAliasDotFieldNameOrCalculation + " " + proFld.SortOrderForPrompt.ToString();
                    }
                }
                return orderFld;
            }
        }

        /// <summary>
		/// Gets or sets the owner of this process.
		/// </summary>
        public string Owner { get; set; } = string.Empty; 

		/// <summary>
		/// Gets or sets the user that created this process.
		/// </summary>
		public string CreatedBy { get; set; } = string.Empty;

		/// <summary>
		/// Gets or sets the DB version of the Fusion process.
		/// </summary>
        public int ProcessVersion { get; set; }

		/// <summary>
		/// Gets or sets the version of the client when this fusion process was last updated.
		/// </summary>
        public string DrataliaVersion { get; set; } = string.Empty;

        public string LastAccessedBy { get; set; } = string.Empty;
        
		/// <summary>
		/// Looks the key up as given, then with a "*" prefix; any failure gives null instead of an
		/// exception.
		/// </summary>
		public IProcessField GetField(string fieldKey)
        {
            IProcessField oFld = null;
            try
            {
                if (ProcessFieldDictionary != null)
                {
                    // A null key makes the concurrent dictionary throw, which the catch turns into
                    // null.
                    ProcessFieldDictionary.TryGetValue(fieldKey, out oFld);
                    if (oFld == null)
                    {
                        ProcessFieldDictionary.TryGetValue("*" + fieldKey, out oFld);
                    }
                }
            }
            catch (Exception)
            {
                oFld = null;
            }
            return oFld;
        }//GetField

        private ConcurrentDictionary<string, IProcessField> ProcessFieldDictionary
        {
            get
            {
                // The dictionary is built on first use and never rebuilt, so fields added to
                // Fields later are not found, and a null Fields leaves it null so every lookup
                // returns null.
                if (_processFieldDictionary == null)
                    GenerateProcessFieldDictionary();
                return _processFieldDictionary;
            }
            set
            {
                if (value != _processFieldDictionary)
                    _processFieldDictionary = value;
            }
        }

        private void GenerateProcessFieldDictionary()
        {
            if (this.Fields != null)
            {
                List<IProcessField> allFields = this.Fields;
                this.ProcessFieldDictionary = new ConcurrentDictionary<string, IProcessField>();
                foreach (var fld in allFields)
                {
                    // When keys repeat, the first field in list order is kept.
                    if (!this.ProcessFieldDictionary.ContainsKey(fld.FieldKey))
                        this.ProcessFieldDictionary.TryAdd(fld.FieldKey, fld);
                }
            }
        }


        /// <summary>
		/// Gets the summary for null value.
		/// </summary>
		/// <param name="value">The value.</param>
		/// <returns>Summary for a null value.</returns>
        public string GetNullSummary(string value)
        {
            // Gives a constant empty column named by the value; the value is put inside double
            // quotes as is.
            return "'' as \"" + value + "\"";
        }//GetNullSummary


        /// <summary>
		/// Gets the summary for empty min value.
		/// </summary>
		/// <param name="value">The value.</param>
		/// <returns>Empty min value.</returns>
        public string GetEmptyMinSummary(string value)
        {
            return "MIN('') as \"" + value + "\"";
        }//GetEmptyMinSummary

		/// <summary>
		/// Gets the statement select list. Used for generating the call to a process. The set is c*a*from table1 t1 join table2 t2, etc...
		/// </summary>
		/// <value>To statement select list.</value>
		public string ToStatementSelectList
		{
			get
			{
				var nb = 0;
				var sOut = new StringBuilder();
				foreach (IProcessField oFld in Fields)
				{
					if (nb != 0)
					{
						// "|@|" separates the fields so that commas inside calculations do not
						// split them.
						sOut.Append("|@|");
					}
					sOut.Append(oFld.TableAliasDotFieldNameOrCalculationWithAlias);
					nb++;
				}
				return sOut.ToString();
			}//get
		}

		/// <summary>
		/// Builds the process from clause from the tables and joins of the process.
		/// MetaData rebuilds a process using this SQL instead of the view
		/// </summary>
		/// <param name="dataSourceType">Source data type.</param>
		/// <param name="delimiter">The field delimiter to use in the from.</param>
		/// <param name="bestSliceTable">Optional best slice table, if empty or null, the fact table will be used.</param>
		/// <returns>From clause string where all the process tables and join clauses are put together.</returns>
		public string GetProcessFrom(DataSourceType dataSourceType, FieldDelimiter delimiter, string bestSliceTable = "", List<IProcessJoin>  allProcessJoins = null)
		{
			var odbcSB = new StringBuilder(string.Empty);
			var sOut = new StringBuilder();
			var tableTo = string.Empty;

			sOut.Append("@LIB_");
		    // A best slice table takes the place of the fact table name, but the fact table alias
		    // is still used, so join lines keep working through it.
		    if (string.IsNullOrEmpty(bestSliceTable))
				sOut.Append(ReplaceReservedWordsTable(this.FactTableName, dataSourceType));
            else
				sOut.Append(ReplaceReservedWordsTable(bestSliceTable, dataSourceType));
			sOut.Append(' ');
			sOut.Append(ReplaceReservedWordsTable(this.FactTableAlias, dataSourceType));

			foreach (ProcessJoinEntity oj in Joins)
			{
				// For ODBC_EXCEL one opening bracket per join is gathered in front of the whole
				// clause and each join closes two, which nests the joins as ((A JOIN B ON (...))
				// JOIN C ON (...)).
				if (dataSourceType == DataSourceType.ODBC_EXCEL)
					odbcSB.Append('(');

				sOut.Append(' ');
				sOut.Append(oj.JoinType.ToString());
				sOut.Append(" JOIN @LIB_");
				sOut.Append(ReplaceReservedWordsTable(oj.JoinTableName, dataSourceType));
                sOut.Append(' ');
                sOut.Append(ReplaceReservedWordsTable(oj.JoinTableAlias, dataSourceType));
                sOut.Append(" ON ");

				if (dataSourceType == DataSourceType.ODBC_EXCEL)
					sOut.Append('(');
				tableTo = string.Empty;
				foreach (ProcessJoinLineEntity jl in oj.JoinLines)
				{
					if (!string.IsNullOrEmpty(tableTo))
						tableTo += " and ";
					tableTo = tableTo + " " + ReplaceReservedWords(jl.FromTableAlias.Trim(), jl.FromField, dataSourceType, delimiter) 
						+ " = " 
						+ ReplaceReservedWords(jl.ToTableAlias.Trim(), jl.ToField, dataSourceType, delimiter);
				}
				foreach (SpecificValueJoinEntity svi in oj.SpecificValues)
				{
					if (!string.IsNullOrEmpty(tableTo))
						tableTo += " and ";

					tableTo = tableTo + " " + svi.ToSqlString(dataSourceType, delimiter);
				}

				sOut.Append(tableTo);
				if (dataSourceType == DataSourceType.ODBC_EXCEL)
				{
					sOut.Append(')');
					sOut.Append(')');
				}
			}
			// for client purpose, when preparing calc client we need to confirm that all the tables are always in our sql.
			if (allProcessJoins != null)
			{
				
			    // Collects every alias joined to in the given join list; a table whose alias (or
			    // name if it has none) is not among them and is not the fact alias gets a cross
			    // join.
			    var tableTos = allProcessJoins.SelectMany(e => e.JoinLines.Select(x => x.ToTableAlias)).ToList().Distinct().ToList();
				//if we don't have a process join, we add a cross join
				foreach (var tbl in from e in this.Tables
								   where !tableTos.Any(x => x == (!string.IsNullOrEmpty(e.TableAlias) ? e.TableAlias : e.TableName))
                                     && (!string.IsNullOrEmpty(e.TableAlias) ? e.TableAlias : e.TableName) != this.FactTableAlias
									select e)
				{
					// These extra tables are added by name and alias without quoting, unlike the
					// joined tables above.
					sOut.Append(",@LIB_");
					sOut.Append(tbl.TableName);
					if (!string.IsNullOrEmpty(tbl.TableAlias) && tbl.TableAlias != tbl.TableName)
					{
						sOut.Append(' ');
						sOut.Append(tbl.TableAlias);
					}
				}
			}

			// The ODBC_EXCEL brackets must come before "@LIB_" of the fact table, so they are
			// joined in front at the end.
			return odbcSB.ToString() + sOut.ToString();
		}//GetProcessFrom

		/// <summary>
		/// Méthode qui génère la structure 'select' de notre vue
		/// </summary>		
		/// <returns>String contenant la clause 'select' de notre vue</returns>
        public string GetSqlStatement(DataSourceType dataSourceType, FieldDelimiter delimiter)
        {
			string oldTable = string.Empty;
			var sb = new StringBuilder();

			sb.Append("select ");

			// Only the value 1 turns these on; other values are treated as off.
			if (this.DistinctSelection == 1)
				sb.Append("distinct ");

			if (Fields.Count > 0)
			{
				
				var fldList = new StringBuilder();
				var isFirstField = true;

				foreach (IProcessField oFld in from t in Fields
											  where !IsUserCalculatedColumnField(t.DataFieldTypeGroup)
											  select t) // Skip client calculation fields for this query.
				{
					// A "*SERVER" field with no calculation has nothing to select and is skipped,
					// here and in the group by loop below.
					if (oFld.TableAlias == "*SERVER" && string.IsNullOrEmpty(oFld.Calculation))
					{
						continue;
					}

					if (isFirstField)
						isFirstField = false;
					else
						fldList.Append(',');

					fldList.Append(ReplaceReservedWords(oFld, dataSourceType, delimiter, withAlias: true));
				}//for each

				// Runs over the whole joined list so that table.column references inside
				// calculations get quoted as well, not only plain fields.
				sb.Append(ReplaceReservedWordsForCalculations(fldList.ToString(), dataSourceType,delimiter));
			}
			else
			{
				sb.Append("*");
			}

			sb.Append(" from ");

			if (Tables.Count > 0)
			{
				var addTableList = new List<string>();

				foreach (var addTable in this.Tables)
				{
					addTableList.Add(ReplaceReservedWordsTableWithAlias(addTable.TableName, addTable.TableAlias, dataSourceType));
				}

				oldTable = ReplaceReservedWordsTableWithAlias(this.FactTableName, this.FactTableAlias, dataSourceType);
				
				//first table
				sb.Append(oldTable);
				// Same exact-text rule for the fact table: if FactTableName or FactTableAlias
				// differ from its Tables entry, the fact table is also listed a second time after
				// a comma.
				addTableList.Remove(oldTable);
				if (Joins.Count > 0)
				{
					//we make sure the joins are sorted corrctly. for the frunction to work we need to have joins without ParentTable,index NULL
					this.ReorderAllJoins();//reorder then the remove after should be ok

					//left fact, right new dim, dim to dim
					foreach (IProcessJoin oj in Joins)
					{
						switch (oj.JoinType)
						{
							case JOIN_TYPE.INNER:
								sb.Append(" inner join ");
								break;
							case JOIN_TYPE.LEFT:
								sb.Append(" left join ");
								break;
						}

						oldTable = ReplaceReservedWordsTableWithAlias(oj.JoinTableName, oj.JoinTableAlias, dataSourceType);
						sb.Append(oldTable + " on ");

						var isFirst = true;
						foreach (IProcessJoinLine jl in oj.JoinLines)
						{
							if (isFirst == true)
							{
								isFirst = false;
							}
							else
							{
								sb.Append(" and ");
							}
                            sb.Append(ReplaceReservedWords(jl.FromTableAlias, jl.FromField, dataSourceType, delimiter) + "=" + ReplaceReservedWords(jl.ToTableAlias, jl.ToField, dataSourceType, delimiter));
                        }
						foreach (SpecificValueJoinEntity svi in oj.SpecificValues)
						{
							if (isFirst == true)
							{
								isFirst = false;
							}
							else
							{
								sb.Append(" and ");
							}

							sb.Append(" " + svi.ToSqlString(dataSourceType, delimiter));
						}

						// Removal is by exact formatted text, so each joined table leaves the
						// comma list only if ReplaceReservedWordsTableWithAlias gives the same
						// string for it here as in the Tables loop above.
						addTableList.Remove(oldTable);
					} //foreach for join
				}
				// Tables not reached by any join are appended comma-separated, which gives an
				// unconditioned cross product with the rest.
				foreach (string otherTable in addTableList)
				{
					sb.Append("," + otherTable);
				}
			}
            // The query is built to return no rows; the shown code only uses its shape (columns,
            // types).
            sb.Append(" where 1=2"); //for MSSQL Description

			//for group by, we set all field EXCEPT CALCULATED fields to be group by field
			if (this.GroupBySelection == 1)
			{
				//group by
				sb.Append(" group by ");
				if (Fields.Count > 0)
				{
					var isFirst = true;
					// Client-calculated fields and server fields without calculation are left out
					// here; server calculations are grouped by their expression text.
					foreach (IProcessField oFld in from t in Fields where !IsUserCalculatedColumnField(t.DataFieldTypeGroup) select t)
					{
						if (oFld.TableAlias == "*SERVER" && string.IsNullOrEmpty(oFld.Calculation))
						{
							continue;
						}
						if (isFirst)
						{
							isFirst = false;
						}
						else
						{
							sb.Append(',');
						}
						sb.Append(ReplaceReservedWordsForCalculations(oFld.TableAlias == "*SERVER" ? oFld.TableAliasDotFieldNameOrCalculation : ReplaceReservedWords(oFld.TableAliasDotFieldNameOrCalculation, dataSourceType, delimiter), dataSourceType, delimiter));
					}
				}
			}//groupby

			// Reads the private field, which is set to empty and never written in this file, so
			// the ProcessOrderBy property is not what is used here.
			if (this._processOrderBy.Length > 0)
			{
				sb.Append(" order by " + this._processOrderBy);
			}
			return sb.ToString();
        }//GetSqlStatement

        private string GetOracleFieldName(string fieldName)
        {
            if (IsOracleReserveWord(fieldName))
            {
                return "\"" + fieldName + "\"";
            }
            return fieldName;
        }//GetOracleFieldName

        /// <summary>
        /// Case sensitive: only upper-case names match, so "select" is not quoted.
        /// </summary>
        private bool IsOracleReserveWord(string fieldName)
        {
            switch (fieldName)
            {
                case "ACCESS":
                    return true;
                case "MODIFY":
                    return true;
                case "SELECT":
                    return true;
                case "EXISTS":
                    return true;
                case "NOWAIT":
                    return true;
                case "NUMBER":
                    return true;
                case "SQLBUF":
                    return true;
                case "ELSE":
                    return true;
                case "FILE":
                    return true;
                case "FROM":
                    return true;
                case "SIZE":
                    return true;
                case "NULL":
                    return true;
                case "START":
                    return true;
                case "FLOAT":
                    return true;
                case "GRANT":
                    return true;
                case "ALTER":
                    return true;
                case "SHARE":
                    return true;
                case "LEVEL":
                    return true;
                case "GROUP":
                    return true;
                case "ADD":
                    return true;
                case "ALL":
                    return true;
                case "NOT":
                    return true;
                case "FOR":
                    return true;
                case "SET":
                    return true;
                case "AND":
                    return true;
                case "ANY":
                    return true;
                case "ASC":
                    return true;
                case "EXCLUSIVE":
                    return true;
                case "NOAUDIT":
                    return true;
                case "SESSION":
                    return true;
                case "COMMENT":
                    return true;
                case "NOCOMPRESS":
                    return true;
                case "NOTFOUND":
                    return true;
                case "ARRAYLEN":
                    return true;
                case "SMALLINT":
                    return true;
                case "AS":
                    return true;
                default:
                    return false;
            }
        }//IsOracleReserveWord

        /// <summary>
		/// Determines whether or not this field is calculated by the client and not through SQL
		/// </summary>
		/// <param name="type">The field data type.</param>
		/// <returns>If this field is processed by the client.</returns>
		public static bool IsUserCalculatedColumnField(DataFieldTypeGroup type)
		{
			return type == DataFieldTypeGroup.UserCalculatedPivot ||
				   type == DataFieldTypeGroup.UserCalculatedDimension ||
				   type == DataFieldTypeGroup.UserCalculatedMeasure;
		}//IsUserCalculatedColumnField

		/// <summary>
		/// Gets a table from the tables list through the table's name
		/// </summary>
		/// <param name="tableName">Name of the Table.</param>
		/// <returns>The process table.</returns>
        private IProcessTable GetTableFromList(string tableName)
        {
            return (from e in this.Tables 
					where e.TableName == tableName 
					select e).FirstOrDefault();
        }//GetTableFromList

		/// <summary>
		/// Gets a table from the tables list through the table's name
		/// </summary>
		/// <param name="tableAlias">Alias of the Table.</param>
		/// <returns>The process table.</returns>
		private IProcessTable GetTableFromListByAlias(string tableAlias)
		{
			return (from e in this.Tables
					where e.TableAlias == tableAlias
					select e).FirstOrDefault();
		}//GetTableFromList


		/// <summary>
		/// Replaces the reserve sql keywords by the value defined in the brackets[] by default.
		/// </summary>
		/// <param name="query">Query which includes table aliases and columns.</param>
		/// <param name="dsType">Source datatype.</param>
		/// <param name="delimiter">The field delimiter.</param>
		/// <returns>String with table aliases and columns having reserved keywords replaced.</returns>
        public static string ReplaceReservedWordsForCalculations(string query, DataSourceType dsType, FieldDelimiter delimiter)
        {
            var literals = new Dictionary<string, string>();
            // String literals are swapped for tokens first so the table.column regex cannot match
            // text inside quotes; they are put back after the replacements.
            query = TokenizeLiterals(query, literals);

            var tableColRegex = GetTableColumnRegex(dsType);

            var coll = tableColRegex.Matches(query);
            string rVal = query;

            // Longest matches are replaced first, so a short match that is a substring of a longer
            // one does not damage the longer text before it is handled.
            foreach (Match m in from Match m in coll orderby m.Value.Length descending select m)
            {
                string[] parts = Regex.Replace(m.Value, @"\s+", String.Empty).Split('.');
                if (parts.Count() == 2)
                {
                    string val = parts[0].Trim();

                    // A leading digit means a decimal number such as 1.5, not an alias.field pair,
                    // so it is left as is.
                    if (!char.IsDigit(val[0]))
                    {
                        string val2 = parts[1].Trim();
                        // String.Replace changes every occurrence of the matched text, so a pair
                        // that appears twice is quoted twice in one pass.
                        rVal = rVal.Replace(m.Value, ReplaceReservedWords(val, val2, dsType, delimiter));
                    }
                }
            }
            foreach(var literal in literals)
            {
                if(rVal.Contains(literal.Key))
                    rVal = rVal.Replace(literal.Key, literal.Value);
            }
            return rVal;
        }//ReplaceReservedWordsForCalculations

        private static string TokenizeLiterals(string query, Dictionary<string, string> literals)
        {
            int startingSingleQuote = -1, endingSingleQuote = -1;
            // Matches a single quote that is not part of a doubled '' escape. Doubled quotes are
            // not tokens, but a doubled quote inside a literal is not treated as part of that
            // literal.
            const string singleQuotes = @"(?<!')'(?!')";
            var match = Regex.Match(query, singleQuotes);

            int i = 0;
            string p;
            string data;
            while (match.Success)
            {
                startingSingleQuote = match.Index;
                // Searches only after the opening quote, so match.Index is relative; +1 turns it
                // into the offset of the closing quote from the opening one.
                match = Regex.Match(query.Substring(startingSingleQuote + 1), singleQuotes);
                // With an unclosed quote the rest of the query stays as it is, and the text after
                // it can still be quoted as names.
                if (!match.Success) //error in syntax (missing single quote)
                    break;

                // Example: for "a 'xy' b" the opening is at 2, the closing index in "xy' b" is 2,
                // so endingSingleQuote is 3 and the token replaces the 4 characters 'xy'.
                endingSingleQuote = match.Index + 1;
                p = "֍TOKEN" + (i++) + "֍"; //replace with ascii chars which are generally not found in a Query
                data = query.Substring(startingSingleQuote, endingSingleQuote + 1);
                query = query.Substring(0, startingSingleQuote) + p + query.Substring(startingSingleQuote + endingSingleQuote + 1);
                literals.Add(p, data);
                // Upper limit on the number of literals so the loop always ends.
                if (i >= 1000000) //force quit
                    break;
                // The search starts again from the beginning because the tokens hold no quote
                // characters and the string just got shorter.
                match = Regex.Match(query, singleQuotes);
            }
            return query;
        }//TokenizeLiterals

        private static Regex GetTableColumnRegex(DataSourceType dsType)
        {
            // {0} is filled with the quote characters of the source, so a name that is already
            // quoted does not count as part of a bare table.column match.
            var tableCols = @"[^.,+\-\*\\/<>=():\s{0}]+";
            var tableColRegex = tableCols + @"[.]" + tableCols;
            switch (dsType)
            {
                case DataSourceType.SQLSERVER:
                case DataSourceType.ODBCSQLSERVER:
                case DataSourceType.ACUMATICA:
                case DataSourceType.SAGE_INTACCT:
                case DataSourceType.ODOO:
                    tableColRegex = String.Format(tableColRegex, @"\[\]");
                    break;
                case DataSourceType.ODBC_MYSQL:
                case DataSourceType.MYSQL:
                    // MySQL gets a single quote here, but ReplaceReservedWords quotes ODBC_MYSQL
                    // names with backticks; keep both lists in mind when changing either.
                    tableColRegex = String.Format(tableColRegex, "'");
                    break;
                case DataSourceType.ORACLE:
                case DataSourceType.ISERIES:
                case DataSourceType.ACCESS:
                case DataSourceType.OLEDB:
                case DataSourceType.ODBCORACLE:
                case DataSourceType.ODBCJET:
                case DataSourceType.ODBC_ACCESS:
                case DataSourceType.ODBC_PERVASIVE:
                case DataSourceType.ODBC_POSTGRESQL:
                case DataSourceType.DSN:
                case DataSourceType.ANALYSISSERVICES:
                case DataSourceType.ODBC_NETSUITE:
                default:
                    tableColRegex = String.Format(tableColRegex, "\"");
                    break;
            }
            return new Regex(tableColRegex, RegexOptions.IgnoreCase | RegexOptions.Compiled);
        }//GetTableColumnRegex

        /// <summary>
		/// Replaces the reserve sql keyword 'table and field' and returns the new value
		/// </summary>
		/// <param name="fld">The fld.</param>
		/// <param name="dsType">Type of the source.</param>
		/// <param name="delimiter">The field delimiter.</param>
		/// <param name="withAlias">if set to <c>true</c> [with alias].</param>
		/// <returns>The table/field alias with all the reserved keywords replaced using brackets[].</returns>
        public static string ReplaceReservedWords(IProcessField fld, DataSourceType dsType, FieldDelimiter delimiter, bool withAlias)
        {
            if (fld.TableAlias == "*SERVER")
            {
                return withAlias ? fld.TableAliasDotFieldNameOrCalculationWithAlias : fld.TableAliasDotFieldNameOrCalculation;
            }
            // The name is quoted without its alias, and the alias text is then added back as given.
            string plain = fld.TableAliasDotFieldNameOrCalculation;
            string full = fld.TableAliasDotFieldNameOrCalculationWithAlias;
            if (!string.IsNullOrEmpty(plain) && full.StartsWith(plain, StringComparison.Ordinal))
            {
                return ReplaceReservedWords(plain, dsType, delimiter) + (withAlias ? full.Substring(plain.Length) : string.Empty);
            }
            return ReplaceReservedWords(full, dsType, delimiter);
        }//ReplaceReservedWords

		/// <summary>
		/// Replaces the reserved words for calculations
		/// </summary>
		/// <param name="tableAliasDotFieldNameOrCalculationWithAlias">Table Alias . Fieldname Or Calculation</param>
		/// <param name="dsType">Type of the ds.</param>
		/// <param name="delimiter">The delimiter.</param>
		/// <returns>String with the reserved words replaced.</returns>
        public static string ReplaceReservedWords(string tableAliasDotFieldNameOrCalculationWithAlias, DataSourceType dsType, FieldDelimiter delimiter)
        {
            // Only the first two parts are used, so "t.f as x.y" loses the text after the second
            // dot.
            string[] parts = tableAliasDotFieldNameOrCalculationWithAlias.Split('.');
            // A parenthesis means a function or expression; those are left untouched and quoted
            // only by ReplaceReservedWordsForCalculations.
            return (parts.Length > 1 && !tableAliasDotFieldNameOrCalculationWithAlias.Contains("("))
                ? ReplaceReservedWords(parts[0], parts[1], dsType, delimiter)
                : tableAliasDotFieldNameOrCalculationWithAlias;
        }//ReplaceReservedWords

		/// <summary>
		/// Replaces a reserved word based on the datasource
		/// </summary>
		/// <param name="table">Table to match.</param>
		/// <param name="field">Field to match.</param>
		/// <param name="dsType">Type of the datasource</param>
		/// <param name="delimiter">The field delimiter</param>
		/// <returns>String containing table alias and fieldname where we swap out reserved words</returns>
        public static string ReplaceReservedWords(string table, string field, DataSourceType dsType, FieldDelimiter delimiter)
        {
			string startDelimiter = string.Empty;
			string endDelimiter = string.Empty;

            switch (dsType)
            {
                case DataSourceType.SQLSERVER:
                case DataSourceType.ODBC_ACCESS:
                case DataSourceType.ODBC_EXCEL:
                case DataSourceType.ACUMATICA:
                case DataSourceType.SAGE_INTACCT:
                case DataSourceType.ODOO:
                    startDelimiter = "[";
                    endDelimiter = "]";
                    // Existing delimiters are trimmed first so names that are already quoted are
                    // not wrapped twice.
                    field = field.Trim(new[] { '[', ']' });
                    table = table.Trim(new[] { '[', ']' });
                    break;

                case DataSourceType.ISERIES:
                case DataSourceType.ORACLE:
                case DataSourceType.SNOWFLAKE:
                case DataSourceType.ODBC_PERVASIVE:
                case DataSourceType.ODBC_POSTGRESQL:
                case DataSourceType.ODBC_TERADATA:
                case DataSourceType.ODBC_NETSUITE:
                    startDelimiter = "\"";
                    endDelimiter = "\"";
                    // The trim array holds the same character twice; trimming still removes double
                    // quotes on both sides.
                    field = field.Trim(new[] { '"', '"' });
                    table = table.Trim(new[] { '"', '"' });
                    break;

                case DataSourceType.ODBC_MYSQL:
					startDelimiter = "`";
					endDelimiter = "`";
					field = field.Trim(new[] { '`', '`' });
					table = table.Trim(new[] { '`', '`' });
                    break;

                // Only OLEDB quoting depends on the delimiter argument; types with no case here
                // get table.field with no quoting.
                case DataSourceType.OLEDB:
					AddOledbDelimiter(delimiter, ref table, ref field, ref startDelimiter, ref endDelimiter);
                    break;
            }
			
			field = startDelimiter + field + endDelimiter;
			table = startDelimiter + table + endDelimiter;

            return table + "." + field;
        }//ReplaceReservedWords

		/// <summary>
		/// Adds the oledb delimiter.
		/// </summary>
		/// <param name="delimiter">The delimiter.</param>
		/// <param name="table">The table.</param>
		/// <param name="field">The field.</param>
		/// <param name="startDelimiter">The start delimiter.</param>
		/// <param name="endDelimiter">The end delimiter.</param>
		private static void AddOledbDelimiter(FieldDelimiter delimiter, ref string table, ref string field, ref string startDelimiter, ref string endDelimiter)
		{
			switch (delimiter)
			{
				case FieldDelimiter.SingleQuotes:
					field = field.Trim(new[] { '\'', '\'' });
					table = table.Trim(new[] { '\'', '\'' });
					startDelimiter = "'";
					endDelimiter = "'";
					break;

				case FieldDelimiter.DoubleQuotes:
					field = field.Trim(new[] { '"', '"' });
					table = table.Trim(new[] { '"', '"' });
					startDelimiter = "\"";
					endDelimiter = "\"";
					break;

				case FieldDelimiter.Brackets:
					field = field.Trim(new[] { '[', ']' });
					table = table.Trim(new[] { '[', ']' });
					startDelimiter = "[";
					endDelimiter = "]";
					break;
				case FieldDelimiter.None:
					break;
			}
		}//AddOledbDelimiter

		/// <summary>
		/// Replaces the reserve sql keyword and table name with alias and returns the new value.
		/// </summary>
		/// <param name="tableName">Name of the table.</param>
		/// <param name="tableAlias">The table alias.</param>
		/// <param name="dsType">Type of the datasource.</param>
		/// <returns>Table name and table alias with reserved keywords replaced</returns>
        public static string ReplaceReservedWordsTableWithAlias(string tableName, string tableAlias, DataSourceType dsType)
        {
            // "@LIB_" goes before the table name and not before the alias, so the alias must not
            // carry that prefix.
            return "@LIB_" + ReplaceReservedWordsTable(tableName, dsType) + " " + ReplaceReservedWordsTable(tableAlias, dsType);
        }

		/// <summary>
		/// Replaces the reserved word sql keyword and returns the new value.
		/// </summary>
		/// <param name="table">Table to replace.</param>
		/// <param name="dsType">Type of the datasource.</param>
		/// <returns>Table name with delimited reserved keywords replaced</returns>
        public static string ReplaceReservedWordsTable(string table, DataSourceType dsType)
        {
            string startDelimiter = string.Empty;
		    string endDelimiter = string.Empty;

		    switch (dsType)
		    {
		        case DataSourceType.SQLSERVER:
                case DataSourceType.ODBC_ACCESS:
                case DataSourceType.ODBC_EXCEL:
                case DataSourceType.ACUMATICA:
                case DataSourceType.SAGE_INTACCT:
                case DataSourceType.ODOO:
		            startDelimiter = "[";
		            endDelimiter = "]";
		            table = table.Trim(new[] { '[', ']' });
		            break;

		        case DataSourceType.ISERIES:
		        case DataSourceType.ORACLE:
                case DataSourceType.SNOWFLAKE:
                case DataSourceType.ODBC_PERVASIVE:
                case DataSourceType.ODBC_POSTGRESQL:
                case DataSourceType.ODBC_TERADATA:
                case DataSourceType.ODBC_NETSUITE:
		            startDelimiter = "\"";
		            endDelimiter = "\"";
		            table = table.Trim(new[] { '"', '"' });
		            break;

		        case DataSourceType.ODBC_MYSQL:
		            startDelimiter = "`";
		            endDelimiter = "`";
		            table = table.Trim(new[] { '`', '`' });
		            break;
		    }

		    // For types with no case the delimiters stay empty and the name is returned as given.
		    table = startDelimiter + table + endDelimiter;

            return table;
        }//ReplaceReservedWordsTable

		/// <summary>
		/// Determines whether [is measure field] [the specified type].
		/// </summary>
		/// <param name="type">The type.</param>
		/// <returns></returns>
        public static bool IsMeasureField(DataFieldTypeGroup type)
        {
            var rVal = false;
            if (type == DataFieldTypeGroup.Measure || type == DataFieldTypeGroup.UserCalculatedMeasure)
            {
                rVal = true;
            }
            return rVal;
        }//IsMeasureField

        /// <summary>
        /// Only type zero counts as a dimension key.
        /// </summary>
        public static bool IsDimensionKeyField(int dataFieldType)
        {
            return dataFieldType == 0;
        }
		
		/// <summary>
		/// Determines whether [is on calculation field] [the specified sub total].
		/// </summary>
		/// <param name="subTotal">The sub total.</param>
		/// <returns></returns>
        public static bool IsOnCalculationField(SubTotalTypes subTotal)
        {
            return subTotal == SubTotalTypes.ON_CALCUL;
        }//IsOnCalculationField

        /// <summary>
		/// Determines whether [is calculation field] [the specified field].
		/// </summary>
		/// <param name="field">The field.</param>
		/// <returns></returns>
        public static bool IsCalculatedField(IProcessField field)
        {
            // Checks TableName, while the SQL builders check TableAlias for "*SERVER"; a null
            // field gives false.
            return field?.TableName == "*SERVER";
        }

		/// <summary>
		/// Determines whether [is client measure calculation field] [the specified data field type group].
		/// </summary>
		/// <param name="dataFieldTypeGroup">The data field type group.</param>
		/// <returns></returns>
        public static bool IsClientMeasureCalculationField(DataFieldTypeGroup dataFieldTypeGroup)
        {
            return dataFieldTypeGroup == DataFieldTypeGroup.UserCalculatedMeasure;
        }//IsClientMeasureCalculationField

		/// <summary>
		/// Determines whether [is client pivot calculation field] [the specified process field] er.
		/// </summary>
		/// <param name="dataFieldTypeGroup">The data field type group.</param>
		/// <returns></returns>
        public static bool IsClientPivotCalculationField(DataFieldTypeGroup dataFieldTypeGroup)
        {
            return dataFieldTypeGroup == DataFieldTypeGroup.UserCalculatedPivot;
        }//IsClientPivotCalculationField

		/// <summary>
		/// Reorders all joins.
		/// </summary>
		public void ReorderAllJoins()
		{
			List<IProcessJoin> orderedJoins = new List<IProcessJoin>();
			// Starts the walk at the fact table; the result then replaces Joins, so any join
			// unreachable from the fact table is lost from this entity.
			GetJoinsReordered(orderedJoins, this.FactTableName, this.FactTableAlias);
			this.Joins = orderedJoins;
		}//ReorderAllJoins

		/// <summary>
		/// Gets the joins in order using a recursive function.
		/// </summary>
		/// <param name="orderedJoins">The ordered joins.</param>
		/// <param name="fromTableName">Name of the start table.</param>
		/// <param name="fromTableAlias">The start table alias.</param>
		/// <param name="visitedTables">The tables already walked, by name and alias.</param>
		/// <exception cref="ArgumentNullException">
		/// orderedJoins
		/// </exception>
		public void GetJoinsReordered(List<IProcessJoin> orderedJoins, string fromTableName, string fromTableAlias, HashSet<string> visitedTables = null)
		{
			if (orderedJoins == null)
				throw new ArgumentNullException("orderedJoins");

			// A table reached again through joins that link back is not walked a second time.
			visitedTables = visitedTables ?? new HashSet<string>();
			if (!visitedTables.Add(fromTableName + " " + fromTableAlias))
				return;

			// Joins are picked up by exact match on both FromTableName and FromTableAlias, so a
			// join whose from side names neither the fact table nor any reached join table is
			// never reached and is dropped from Joins when ReorderAllJoins assigns the result.
			List<IProcessJoin> currentJoins = this.Joins.Where(j => j.FromTableName == fromTableName && j.FromTableAlias == fromTableAlias).ToList();
			foreach (IProcessJoin join in currentJoins)
			{
				// Joins named inside this join's specific values are added ahead of the join
				// itself, so a table a specific value refers to is already joined when its ON
				// clause is emitted.
				this.AddAllSpecificValueJoins(join, orderedJoins);
				// Duplicates are judged on the from and join name and alias pair, because the same
				// join can already be there from a specific value or from another path.
				if (!orderedJoins.Any(orderedJoin => orderedJoin.FromTableName == join.FromTableName
					&& orderedJoin.FromTableAlias == join.FromTableAlias
					&& orderedJoin.JoinTableName == join.JoinTableName
					&& orderedJoin.JoinTableAlias == join.JoinTableAlias))
				{
					orderedJoins.Add(join);
				}
			}

			// All joins at one level are added before any recursion, so the order is breadth-first
			// per parent: every join off the fact table comes before the joins hanging off those
			// tables.
			foreach (IProcessJoin join in currentJoins)
			{
				this.GetJoinsReordered(orderedJoins, join.JoinTableName, join.JoinTableAlias, visitedTables);
			}
		}

		/// <summary>
		/// Adds the process joins associated with specific values.
		/// </summary>
		/// <param name="processJoin">The process join.</param>
		/// <param name="joinsList">The current list of joins.</param>
		/// <param name="usedFields">List of fields used in the specific values of joins.</param>
		/// <exception cref="ArgumentNullException">
		/// joinsList
		/// or
		/// processJoin
		/// </exception>
		public void AddAllSpecificValueJoins(IProcessJoin processJoin, List<IProcessJoin> joinsList, List<ProcessFieldTableMapping> usedFields = null)
		{
			if (processJoin == null)
				throw new ArgumentNullException("processJoin");

			if (joinsList == null)
				throw new ArgumentNullException("joinsList");

			if (processJoin.SpecificValues.Any())
			{
				foreach (var specificValueJoin in processJoin.SpecificValues)
				{
					if (!string.IsNullOrEmpty(specificValueJoin.Value))
						AddSpecificValuesToJoins(joinsList, specificValueJoin.Value, usedFields);
					if (!string.IsNullOrEmpty(specificValueJoin.SecondValue))
						AddSpecificValuesToJoins(joinsList, specificValueJoin.SecondValue, usedFields);
				}
			}
		}//AddAllSpecificValueJoins

		/// <summary>
		/// Adds any possible process joins from the specific value string.
		/// </summary>
		/// <param name="joinsList">The joins list.</param>
		/// <param name="specificValueString">The specific value string.</param>
		/// <param name="usedFields">List of fields used in the specific values of joins.</param>
		/// <exception cref="ArgumentNullException">Null exception for 'joinsList' or 'specificValueString'</exception>
		public void AddSpecificValuesToJoins(List<IProcessJoin> joinsList, string specificValueString, List<ProcessFieldTableMapping> usedFields)
		{
			if (joinsList == null)
				throw new ArgumentNullException("joinsList");
			// Callers must filter empty strings first; AddAllSpecificValueJoins does.
			if (string.IsNullOrEmpty(specificValueString))
				throw new ArgumentNullException("specificValueString");

			var replaceExtraSpacesRegex = new Regex(@"\s+");
			var replaceSquareBracketsRegex = new Regex(@"[\[\]']+");
			// The unescaped dots match any character, so the match can take one character on each
			// side of alias.field; the Trim calls below remove those operators and brackets.
			var fieldAndTableNameRegex = new Regex(@"\w*.[.].\w*.", RegexOptions.IgnoreCase | RegexOptions.Compiled);
			
			var matchCollection = fieldAndTableNameRegex.Matches(specificValueString);

			foreach (Match match in matchCollection)
			{
				string cleanedString = replaceSquareBracketsRegex.Replace(match.Value, String.Empty);
				cleanedString = replaceExtraSpacesRegex.Replace(cleanedString, String.Empty);
				string[] parts = cleanedString.Split('.');
				if (parts.Length == 2)
				{
					var fieldName = parts[1].Trim().Trim('<').Trim('>').Trim('=').Trim('-').Trim('+').Trim('*').Trim('/').Trim(')');
					var tableAlias = parts[0].Trim().Trim('<').Trim('>').Trim('=').Trim('-').Trim('+').Trim('*').Trim('/').Trim(')');
					// Only aliases are matched; a table referred to by name is not found and adds
					// nothing.
					var specificValueTable = this.Tables.FirstOrDefault(e => e.TableAlias == tableAlias);

					if (specificValueTable != null)
					{
						// A reference to the fact table needs no join, and only then are the
						// fields recorded when a list is given.
						if (specificValueTable.TableName != this.FactTableName && specificValueTable.TableAlias != this.FactTableAlias)
						{
							// The join is found by name and alias of the joined table, so the
							// reference only works through the alias of that join.
							var specificValueProcessJoin = this.Joins.FirstOrDefault(e => e.JoinTableName == specificValueTable.TableName && e.JoinTableAlias == tableAlias);
							if (specificValueProcessJoin != null)
							{
								if (!joinsList.Any(join => join.FromTableName == specificValueProcessJoin.FromTableName
									&& join.FromTableAlias == specificValueProcessJoin.FromTableAlias
									&& join.JoinTableName == specificValueProcessJoin.JoinTableName
									&& join.JoinTableAlias == specificValueProcessJoin.JoinTableAlias))
								{
									joinsList.Add(specificValueProcessJoin);
								}
							}
						}
						else if (usedFields != null) // Store those fields.
						{
							usedFields.Add(new ProcessFieldTableMapping
							{
								FieldName = fieldName,
								TableAlias = tableAlias,
								TableName = specificValueTable.TableName
							});
						}
					}
				}
			}
		}//AddSpecificValuesToJoins
		#endregion
	}//ProcessEntity
}//Namespace
