/*
 * Carries the result of the date-tracking validation call: a flag for the call, a separate
 * ValidationResult flag, an SQL statement error message and a trace event. All four are plain
 * properties over fields. The constructor sets each through its property in that order.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class ValidateOlapDataSourceDateTrackingResponse
    {

        /// <summary>
        /// This is the first of two independent flags. It backs
        /// ValidateOlapDataSourceDateTrackingResult, separate from ValidationResult. No code here
        /// keeps the two consistent, so any combination can be stored.
        /// </summary>
        bool _validateOlapDataSourceDateTrackingResultField;

        bool _validationResultField;

        /// <summary>
        /// This message text sits next to the validation outcome. Nothing here requires it to be
        /// set when ValidationResult is false, or empty when it is true.
        /// </summary>
        string _sqlStatementErrorMessageField;


        BICoreModels.Interfaces.IDrataliaTraceEvent _eventEntityField;



        public ValidateOlapDataSourceDateTrackingResponse()
        {
        }

        /// <summary>
        /// The two bool parameters sit next to each other. Passing the call flag and
        /// validationResult in swapped order compiles silently and reverses their meaning.
        /// </summary>
        public ValidateOlapDataSourceDateTrackingResponse(bool validateOlapDataSourceDateTrackingResult
            ,bool validationResult
            , string sqlStatementErrorMessage
            , BICoreModels.Interfaces.IDrataliaTraceEvent eventEntity)
        {
            this.ValidateOlapDataSourceDateTrackingResult = validateOlapDataSourceDateTrackingResult; 
            this.ValidationResult = validationResult; 
            this.SQLStatementErrorMessage = sqlStatementErrorMessage;
            this.EventEntity = eventEntity;

        }

        public bool ValidateOlapDataSourceDateTrackingResult
        {
            get
            {
                return this._validateOlapDataSourceDateTrackingResultField;
            }
            set
            {
                this._validateOlapDataSourceDateTrackingResultField = value;
            }
        }

        
        public bool ValidationResult
        {
            get
            {
                return this._validationResultField;
            }
            set
            {
                this._validationResultField = value;
            }
        }
      
        public string SQLStatementErrorMessage
        {
            get
            {
                return this._sqlStatementErrorMessageField;
            }
            set
            {
                this._sqlStatementErrorMessageField = value;
            }
        }
       
        public BICoreModels.Interfaces.IDrataliaTraceEvent EventEntity
        {
            get
            {
                return this._eventEntityField;
            }
            set
            {
                this._eventEntityField = value;
            }
        }
    }
}
