/*
 * Immutable id and type of a physical tag; OcrService converts it to JSON when it sends an image.
 */
namespace Recognizer.Models
{
    public class PhysicalTag
    {
        public PhysicalTag(string id, PhysicalTagType type)
        {
            Id = id;
            Type = type;
        }

        public string Id { get; }
        public PhysicalTagType Type { get; }
    }
}
