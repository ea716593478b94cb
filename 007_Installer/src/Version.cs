using System.Reflection;

[assembly: AssemblyCopyright("Copyright © 2005-2012 Briradex")]
[assembly: AssemblyTitle("Briradex Installer SDK .NET")]

[assembly: AssemblyVersion("4.2.0.0")]
[assembly: AssemblyFileVersion("4.2.0.0")]

[assembly: AssemblyCompany(NVersionInfo.Company)]
[assembly: AssemblyProduct(NComponentInfo.Name + " " + NComponentInfo.Version)]

internal static class NAssemblyInfo
{
	public const string TitleBase = "Briradex Installer";
	/// <summary>
	/// A const string may hold null.
	/// </summary>
	public const string Variant = null;
	public const string VersionBuildRevision = "0.0";
	public const string CopyrightYears = "2005-2012";
}

/// <summary>
/// Attribute arguments must be compile-time constants, so these are const. AssemblyProduct reads
/// "Briradex Licensing Tools 4.2".
/// </summary>
internal static class NComponentInfo
{
	public const string Company = "Briradex";
	public const string Name = "Briradex Licensing Tools";
	public const string Version = "4.2";
}

internal static class NVersionInfo
{
	/// <summary>
	/// AssemblyCompany reads this value, not NComponentInfo.Company.
	/// </summary>
	public const string Company = "Briradex";
	public const string DotNetVersion = "4.2.NET";
}
