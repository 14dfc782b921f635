namespace teldeVik
{
	/// <summary>
	/// A column of a list; named by the designer's imports, no member is used yet.
	/// </summary>
	public class clsColumn
	{
	}
}
