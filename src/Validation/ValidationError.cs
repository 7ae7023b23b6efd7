namespace ZENRATOR.Titles.Validation
{
    /// <summary>
    /// One error that an IValidator reports.
    /// </summary>
    public class ValidationError
    {
    }
}
