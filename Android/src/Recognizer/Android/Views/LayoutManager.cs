/*
 * LinearLayoutManager that only turns off predictive item animations. Every constructor passes its
 * arguments straight to the base class.
 */
using System;
using Android.Content;
using Android.Util;
using AndroidX.RecyclerView.Widget;

namespace Recognizer.Android.Views
{
    public class LayoutManager: LinearLayoutManager
    {
        public LayoutManager(Context context) : base(context)
        {
        }

        public LayoutManager(Context context, IAttributeSet attrs, int defStyleAttr, int defStyleRes) : base(context, attrs, defStyleAttr, defStyleRes)
        {
        }

        public LayoutManager(Context context, int orientation, bool reverseLayout) : base(context, orientation, reverseLayout)
        {
        }

        /// <summary>
        /// Used by the Android runtime when it wraps a Java object that already exists.
        /// </summary>
        protected LayoutManager(IntPtr javaReference, global::Android.Runtime.JniHandleOwnership transfer) : base(javaReference, transfer)
        {
        }

        /// <summary>
        /// Returning false makes RecyclerView skip the pre-layout pass it uses to animate items
        /// moving in or out of view.
        /// </summary>
        public override bool SupportsPredictiveItemAnimations() => false;
    }
}
