/*
 * Holds a media file's raw bytes; the constructor stores the given array itself, not a copy.
 */
namespace Recognizer.Models
{
    public class MediaFile
    {
        public MediaFile(byte[] bytes)
        {
            Bytes = bytes;
        }

        public byte[] Bytes { get; }
    }
}
