/// <summary>
/// Marks a parameter as checked for null by the method it belongs to.
/// </summary>
[System.AttributeUsage(System.AttributeTargets.Parameter)]
internal sealed class ValidatedNotNullAttribute : System.Attribute
{
    public ValidatedNotNullAttribute()
    {
    }
}
