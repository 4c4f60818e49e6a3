/*
 * Immutable pair of byte arrays holding the full photo and its crop, both stored as given.
 */
namespace Recognizer.Models
{
    public class PhotoRequest
    {
        public PhotoRequest(byte[] photo, byte[] crop)
        {
            Photo = photo;
            Crop = crop;
        }

        public byte[] Photo { get; }
        public byte[] Crop { get; }
    }
}
