/*
 * Mutable holder for the parts of a postal address, each kept as a string, with the house number
 * addition separate from the number.
 */
using Newtonsoft.Json;

namespace Recognizer.Models
{
    public class Address
    {
        public string HouseNumber { get; set; }
        public string Postcode { get; set; }
        public string CountryCode { get; set; }
        public string StreetName { get; set; }
        public string HouseNumberAddition { get; set; }
        public string CityName { get; set; }
    }
}
