/*
 * Immutable pairing of a location with an integer confidence, both set at construction.
 */
namespace Recognizer.Models
{
    public class OcrLocation
    {
        public OcrLocation(Location location, int confidence)
        {
            Location = location;
            Confidence = confidence;
        }

        public Location Location { get; }

        public int Confidence { get; }
    }
}
