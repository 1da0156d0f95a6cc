/*
 * A join that has no source table. It keeps the target table and field from the base join and adds
 * a value, a second value and a filter operator, which defaults to IN.
 */
using BICoreModels;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{ 
    public class OlapDataSourceSpecificJoin : OlapDataSourceJoin
    {
        private string _specificValue = string.Empty;
        private string _secondSpecificValue = string.Empty;
        private CaltetixFilterOperator _specificOperator = CaltetixFilterOperator.IN;

        public OlapDataSourceSpecificJoin() { }

        /// <summary>
        /// The argument order differs from the base: target table and field come before the type
        /// and the order number comes last. The base constructor receives them rearranged.
        /// </summary>
        public OlapDataSourceSpecificJoin(string id,
            string dataSourceID,
            string toTableID, 
            string toField,
            JOIN_TYPE type,
            string specificValue,
            string secondSpecificValue,
            CaltetixFilterOperator caltetixOperator,
            int order)
            : base(id,
                dataSourceID,
                type,
                order,
                toTableID,
                toField)
        {
            this.SpecificValue = specificValue;
            this.SecondSpecificValue = secondSpecificValue;
            this.SpecificOperator = caltetixOperator;
        }

        /// <summary>
        /// Clone constructor. The target table ID is looked up in the map inside the base call, so
        /// an unmapped table throws KeyNotFoundException before this body runs; Copy checks
        /// ContainsKey first. Both values and the operator are copied unchanged.
        /// </summary>
        public OlapDataSourceSpecificJoin(OlapDataSourceSpecificJoin oldJoin, string id,
             string dataSourceID, Dictionary<string, string> _tableDictionary) : base(id, dataSourceID, oldJoin.Type, oldJoin.JoinOrder,
            _tableDictionary[oldJoin.ToTableID], oldJoin.ToField)
        {
            this.SecondSpecificValue = oldJoin.SecondSpecificValue;
            this.SpecificOperator = oldJoin.SpecificOperator;
            this.SpecificValue = oldJoin.SpecificValue;
        }

        public string SpecificValue
        {
            get
            {
                return _specificValue;
            }
            set
            {
                _specificValue = value;
            }
        }

        public string SecondSpecificValue
        {
            get
            {
                return _secondSpecificValue;
            }
            set
            {
                _secondSpecificValue = value;
            }
        }

        public CaltetixFilterOperator SpecificOperator
        {
            get
            {
                return _specificOperator;
            }
            set
            {
                _specificOperator = value;
            }
        }
    }
}
