/*
 * Categorizes fields within a statement: groups and on-expand groups, columns with or without
 * subtotals, plain columns, pivots, and several calculation-dependent and client-side calculated
 * kinds.
 */
namespace BICoreModels
{
    public enum StatementEntityFieldCategory
    {
        Group,
        OnExpandSelectGroup,
        OnExpandGroup,
        NonMeasureWithSubTotalColumn,
        NonMeasureWithoutSubTotalColumn,
        Column,
        Pivot,
        OnCalculate,
        OnCalculationDependent,
        OnClientMeasureCalculate,
        OnClientDimensionCalculate,
        OnClientPivotCalculate,
        OnAvgDependent
    }
}
