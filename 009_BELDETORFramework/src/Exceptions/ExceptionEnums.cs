namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Severity of the error that occurred
	/// </summary>
	public enum ExceptionSeverity
	{
		FatalException=0,
		GeneralSqlException=1,
		DataIntegrityException=2,
		DuplicateKeyException=3,
		ConcurrencyException=4,
		SecurityException=5,
		ProcessException=6,
		CriticalSecurityException=7,
		InvalidInputException=8,
		Info=9
	}

    public enum error_type { FIELD_ERROR = 1, PAGE_ERROR = 2, EXCEPTION_ERROR = 3 }
}
