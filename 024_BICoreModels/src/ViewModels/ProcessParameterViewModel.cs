/*
 * Carries one process parameter, built from either a ProcessParameter domain model or a
 * ProcessParameterView. Each constructor copies a different subset of fields, and whatever a
 * constructor skips stays at its default value.
 */
using BICoreModels.DomainModels;
using BICoreModels.Views;
using Dratalia.Globals.Enums;
using System;

namespace BICoreModels.ViewModels
{
    public class ProcessParameterViewModel
    {
        private int processId;
        private string token;
        private string parameterName;
        private string parameterValue;
        private string promptOnField;
        /// <summary>
        /// Under the parameterless constructor lastSet stays at DateTime.MinValue, the default for
        /// DateTime.
        /// </summary>
        private DateTime lastSet;
        private JavaScriptType dataType;
        private string description;

        public int ProcessId { get => processId; set => processId = value; }
        public string Token { get => token; set => token = value; }
        public string ParameterName { get => parameterName; set => parameterName = value; }
        public string ParameterValue { get => parameterValue; set => parameterValue = value; }
        public string PromptOnField { get => promptOnField; set => promptOnField = value; }
        public JavaScriptType DataType { get => dataType; set => dataType = value; }
        public DateTime LastSet { get => lastSet; set => lastSet = value; }
        public string Description { get => description; set => description = value; }

        /// <summary>
        /// Leaves every field at its default value.
        /// </summary>
        public ProcessParameterViewModel()
        {
        }

        /// <summary>
        /// Copies every property except Description, which stays null.
        /// </summary>
        public ProcessParameterViewModel(ProcessParameter domainModel)
        {
            ProcessId = domainModel.ProcessId;
            Token = domainModel.Token;
            ParameterName = domainModel.ParameterName;
            ParameterValue = domainModel.ParameterValue;
            PromptOnField = domainModel.PromptOnField;
            DataType = domainModel.DataType;
            LastSet = domainModel.LastSet;
        }

        /// <summary>
        /// The view supplies only five values, so PromptOnField and Description stay null and
        /// DataType keeps the enum's default value.
        /// </summary>
        public ProcessParameterViewModel(ProcessParameterView view)
        {
            ProcessId = view.ProcessId;
            Token = view.Token;
            ParameterName = view.ParameterName;
            ParameterValue = view.ParameterValue;
            LastSet = view.LastSet;
        }
    }
}
