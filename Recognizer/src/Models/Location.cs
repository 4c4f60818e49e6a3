/*
 * Pairs coordinates with a postal address; unlike most of these models, both properties stay
 * settable after construction.
 */
namespace Recognizer.Models
{
    public class Location
    {
        public Location(Coordinates coordinates, Address address)
        {
            Coordinates = coordinates;
            Address = address;
        }

        public Coordinates Coordinates { get; set; }
        public Address Address { get; set; }
    }
}
