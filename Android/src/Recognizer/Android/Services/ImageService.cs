/*
 * Crops a region out of an encoded image and returns it as a JPEG at quality 100.
 */
using System.Drawing;
using System.IO;
using Android.Graphics;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using Bitmap = Android.Graphics.Bitmap;

namespace Recognizer.Android.Services
{
    public class ImageService : IImageService
    {
        public byte[] Crop(MediaFile image, Rectangle rectangle)
        {
            byte[] imageBytes = image.Bytes;
            // The rectangle is in pixels of the decoded image and must lie inside it, or
            // CreateBitmap throws; both bitmaps are disposed after encoding.
            using (Bitmap bitmap = BitmapFactory.DecodeByteArray(imageBytes, 0, imageBytes.Length))
            using (Bitmap cropedBitmap = Bitmap.CreateBitmap(bitmap, rectangle.X, rectangle.Y,
                   rectangle.Width, rectangle.Height))
            using (var memoryStream = new MemoryStream())
            {
                cropedBitmap.Compress(Bitmap.CompressFormat.Jpeg, 100, memoryStream);
                return memoryStream.ToArray();
            }
        }
    }
}
