/*
 * Records whether a photo was confirmed and, optionally, a physical tag; the tag is null when it
 * is not given.
 */
namespace Recognizer.Models
{
    public class PhotoConfirmation
    {
        public PhotoConfirmation(bool confirmed, PhysicalTag? tag = null)
        {
            Confirmed = confirmed;
            Tag = tag;
        }

        public bool Confirmed { get; }

        public PhysicalTag? Tag { get; }
    }
}
