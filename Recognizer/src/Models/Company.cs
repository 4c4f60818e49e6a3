/*
 * Immutable pairing of a company's id and name, both set once in the constructor.
 */
namespace Recognizer.Models
{
    public class Company
    {
        public Company(string id, string name)
        {
            Id = id;
            Name = name;
        }

        public string Id { get; }
        public string Name { get; }
    }
}
