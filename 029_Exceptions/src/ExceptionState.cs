/*
 * Keeps one exception state for the whole process in a static field, read and written through a
 * static property that starts at NotSet.
 */
namespace Exceptions
{
    public class ExceptionState
    {
        /// <summary>
        /// Members take implicit values from 0 in this order, so default(ExceptionStateValues) is
        /// Warning (0), not NotSet (7).
        /// </summary>
        public enum ExceptionStateValues
        {
            Warning,
            CancelSubprocess,
            CancelProcess,
            RollbackUnsuccessful,
            CancelFeature,
            ShutDownApplication,
            RebootRecommended,
            NotSet,
            IgnorableException,
            ThisIsNotAProblem,
            WarnTheUser,
            Reset,
            NeedsAChangeOrAClarification,
            NeedsAClarification,
            Param,
            Data,
            Database,
            External_Database,
            Exception,
            Programming,
            NeedsAnIssue,
            AbortProcess,
            SevereExceptionThrown,
            Critical,
            Fatal
        }

        /// <summary>
        /// Static, so every ExceptionState instance and caller shares this one value.
        /// </summary>
        private static ExceptionStateValues _state = ExceptionStateValues.NotSet;
        public static ExceptionState.ExceptionStateValues State 
        {
            get { return _state; }
            // No check is made, so the last write wins and any value is accepted.
            set { _state = value; }
        }
    }
}
