/*
 * Holds a size with its longer and shorter sides, so 1080x1920 and 1920x1080 both give Long 1920
 * and Short 1080.
 */
using System;
using Android.Util;

namespace Recognizer.Android.Views
{
    public class SmartSize
    {
        public SmartSize(int width, int height)
        {
            Size = new Size(width, height);
            Long = Math.Max(Size.Width, Size.Height);
            Short = Math.Min(Size.Width, Size.Height);
        }

        public Size Size { get; }

        public int Long { get; }

        public int Short { get; }
    }
}
