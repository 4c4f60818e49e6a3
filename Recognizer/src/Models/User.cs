/*
 * Mutable holder for a user's first and last name.
 */
namespace Recognizer.Models
{
    public class User
    {
        public string FirstName { get; set; }
        public string LastName { get; set; }
    }
}
