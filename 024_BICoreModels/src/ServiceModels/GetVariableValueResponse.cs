/*
 * Holds the result of reading a variable: a success flag, the variable name and its value, both as
 * strings, and a trace event. Callers either fill the properties after the empty constructor or
 * pass all four values to the full one.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetVariableValueResponse
    {
        public GetVariableValueResponse()
        {

        }

        public GetVariableValueResponse(bool getVariableValueResult, string globalVariable, string variableValue, IDrataliaTraceEvent eventEntity)
        {
            GetVariableValueResult = getVariableValueResult;
            GlobalVariable = globalVariable;
            VariableValue = variableValue;
            EventEntity = eventEntity;
        }

        public bool GetVariableValueResult { get; set; }

        public string GlobalVariable { get; set; }

        public string VariableValue { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
