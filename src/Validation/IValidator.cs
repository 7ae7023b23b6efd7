/*
 * Validators check an object and expose the outcome and error list.
 */
namespace ZENRATOR.Titles.Validation
{
    using System.Collections.Generic;
    public interface IValidator
    {
        bool Validate(object item);

        bool IsValid { get; set; }

        IEnumerable<ValidationError> Errors { get; set; }
    }
}
