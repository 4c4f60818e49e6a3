/*
 * Immutable destination record combining an id, a name, a count of scanned items, the owning
 * company and a destination type, all set once through the constructor.
 */
namespace Recognizer.Models
{
    public class Destination
    {
        public Destination(string id, string name, int itemsScanned, Company company, DestinationType type)
        {
            Id = id;
            Name = name;
            ItemsScanned = itemsScanned;
            Company = company;
            Type = type;
        }

        public string Id { get; }
        public string Name { get; }
        public int ItemsScanned { get; }
        public Company Company { get; }
        public DestinationType Type { get; }
    }
}
