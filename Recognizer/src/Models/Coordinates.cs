/*
 * Mutable latitude and longitude pair, held as double-precision values.
 */
namespace Recognizer.Models
{
    public class Coordinates
    {
        public double Latitude { get; set; }
        public double Longitude { get; set; }
    }
}
