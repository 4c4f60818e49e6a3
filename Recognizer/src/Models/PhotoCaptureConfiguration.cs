/*
 * Capture settings with a single quality value, which is 100 unless it is set.
 */
namespace Recognizer.Models
{
    public class PhotoCaptureConfiguration
    {
        public int Quality { get; set; } = 100;
    }
}
