/*
 * Sizes a TextureView to a chosen aspect ratio. SetAspectRatio stores the ratio and requests a new
 * layout, and OnMeasure then grows one side so the view covers the space it is offered. The size
 * it adds to each side is kept in CroppedHorizontallyPx and CroppedVerticallyPx.
 */
using Android.Content;
using System;
using Android.Util;
using Android.Views;
namespace Recognizer.Android.Views
{
    public class AutoFitTextureView : TextureView
    {
        /// <summary>
        /// Stored as width divided by height. Zero means no ratio has been set, and OnMeasure then
        /// takes the offered size unchanged.
        /// </summary>
        private float _aspectRatio;

        public AutoFitTextureView(Context context) : base(context)
        {

        }

        public AutoFitTextureView(Context context, IAttributeSet attrs) : base(context, attrs)
        {

        }

        public AutoFitTextureView(Context context, IAttributeSet attrs, int defStyleAttr) : base(context, attrs, defStyleAttr)
        {

        }

        public AutoFitTextureView(Context context, IAttributeSet attrs, int defStyleAttr, int defStyleRes) : base(context, attrs, defStyleAttr, defStyleRes)
        {

        }
        protected AutoFitTextureView(IntPtr javaReference, global::Android.Runtime.JniHandleOwnership transfer) : base(javaReference, transfer) { }

        public int CroppedHorizontallyPx { get; private set; }
        public int CroppedVerticallyPx { get; private set; }

        public void SetAspectRatio(int width, int height)
        {
            // Zero is rejected as well as negative values.
            if (width <= 0 || height <= 0)
            {
                throw new ArgumentException("Size cannot be negative");
            }
            _aspectRatio = (float)width / height;
            RequestLayout();
        }

        protected override void OnMeasure(int widthMeasureSpec, int heightMeasureSpec)
        {
            base.OnMeasure(widthMeasureSpec, heightMeasureSpec);
            var width = MeasureSpec.GetSize(widthMeasureSpec);
            var height = MeasureSpec.GetSize(heightMeasureSpec);

            if (_aspectRatio == 0)
            {
                SetMeasuredDimension(width, height);
                return;
            }

            int newWidth;
            int newHeight;

            // The stored ratio is turned to match the orientation of the offered space. For
            // example, a 4:3 ratio gives 1.333 for a landscape space and 0.75 for a portrait one.
            var actualRatio = width > height ? _aspectRatio : 1f / _aspectRatio;
            // If the offered size already matches the ratio to within 0.001, it is accepted as it
            // is.
            if (Math.Abs(actualRatio - (float)width / height) < .001)
            {
                SetMeasuredDimension(width, height);
                return;
            }

            // The view is enlarged, never shrunk. For example, 1080x1920 with an actual ratio of
            // 0.75 needs a width of 1440, so the height stays 1920 and the width grows by 360.
            if (width < height * actualRatio)
            {
                newHeight = height;
                newWidth = (int)Math.Round(height * actualRatio);
            }
            else
            {
                newWidth = width;
                newHeight = (int)Math.Round(width / actualRatio);
            }

            // These hold how far the measured size goes past the offered size on each axis, so 360
            // and 0 in the example above.
            CroppedHorizontallyPx = newWidth - width;
            CroppedVerticallyPx = newHeight - height;

            SetMeasuredDimension(newWidth, newHeight);
        }
    }
}
