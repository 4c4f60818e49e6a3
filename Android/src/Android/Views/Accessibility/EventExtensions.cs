/*
 * Adds an Events() extension on AccessibilityManager that wraps it in a new
 * RxAccessibilityManagerEvents on every call.
 */
#pragma warning disable CS1591
using Android.Views.Accessibility;

namespace Android.Views.Accessibility
{
	public static class EventExtensions
	{
		public static RxAccessibilityManagerEvents Events(this AccessibilityManager item) => new RxAccessibilityManagerEvents(item);
	}
}
