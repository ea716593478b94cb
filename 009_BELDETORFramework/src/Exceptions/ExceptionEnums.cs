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
		Info=9,
		// The names the other parts use. VB ignores case, so one member serves FATAL and Fatal,
		// ERROR and Error, WARNING and Warning, DEBUG and Debug, INFO and Info. Each name shares
		// the value of the kind it stands for, so every caller's Select Case and comparisons
		// meet the severities the exceptions really carry.
		Fatal=FatalException,
		Critical=GeneralSqlException,
		Error=GeneralSqlException,
		Security=SecurityException,
		Alert=ProcessException,
		Transient=ProcessException,
		Warning=10,
		Opportunistic=Warning,
		Debug=11
	}

    public enum error_type { FIELD_ERROR = 1, PAGE_ERROR = 2, EXCEPTION_ERROR = 3 }
}
