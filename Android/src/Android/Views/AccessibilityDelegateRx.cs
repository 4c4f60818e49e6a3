/*
 * Turns the callbacks of an Android view accessibility delegate into observable streams. Each
 * overridden callback packs its arguments into a tuple and passes it to OnNext on its own
 * SingleAwaitSubject, and a matching read-only property hands that subject out as an IObservable.
 * None of the overrides calls the base implementation, so each callback does nothing besides
 * publishing its arguments. Install an instance as a view's accessibility delegate and subscribe
 * to the properties to watch these calls.
 */
#pragma warning disable CS1591
using System;
using Android.OS;
using Android.Views;
using Android.Views.Accessibility;
using Pharmacist.Common;

namespace Android.Views
{
	public class AccessibilityDelegateRx : View.AccessibilityDelegate
    {
        /// <summary>
        /// Each subject is created once per delegate and kept for its lifetime, so all subscribers
        /// share it; the tuple element names become the field names subscribers read.
        /// </summary>
        readonly SingleAwaitSubject<(View host, AccessibilityNodeInfo info, string extraDataKey, Bundle arguments)> _addExtraDataToAccessibilityNodeInfo = new SingleAwaitSubject<(View host, AccessibilityNodeInfo info, string extraDataKey, Bundle arguments)>();
        readonly SingleAwaitSubject<(View host, AccessibilityEvent e)> _onInitializeAccessibilityEvent = new SingleAwaitSubject<(View host, AccessibilityEvent e)>();
        readonly SingleAwaitSubject<(View host, AccessibilityNodeInfo info)> _onInitializeAccessibilityNodeInfo = new SingleAwaitSubject<(View host, AccessibilityNodeInfo info)>();
        readonly SingleAwaitSubject<(View host, AccessibilityEvent e)> _onPopulateAccessibilityEvent = new SingleAwaitSubject<(View host, AccessibilityEvent e)>();
        readonly SingleAwaitSubject<(View host, EventTypes eventType)> _sendAccessibilityEvent = new SingleAwaitSubject<(View host, EventTypes eventType)>();
        readonly SingleAwaitSubject<(View host, AccessibilityEvent e)> _sendAccessibilityEventUnchecked = new SingleAwaitSubject<(View host, AccessibilityEvent e)>();

        /// <summary>
        /// Typing the properties as IObservable lets callers subscribe without being able to push
        /// values into the subjects themselves.
        /// </summary>
        public System.IObservable<(View host, AccessibilityNodeInfo info, string extraDataKey, Bundle arguments)> AddExtraDataToAccessibilityNodeInfoObs => _addExtraDataToAccessibilityNodeInfo;
        public System.IObservable<(View host, AccessibilityEvent e)> OnInitializeAccessibilityEventObs => _onInitializeAccessibilityEvent;
        public System.IObservable<(View host, AccessibilityNodeInfo info)> OnInitializeAccessibilityNodeInfoObs => _onInitializeAccessibilityNodeInfo;
        public System.IObservable<(View host, AccessibilityEvent e)> OnPopulateAccessibilityEventObs => _onPopulateAccessibilityEvent;
        public System.IObservable<(View host, EventTypes eventType)> SendAccessibilityEventObs => _sendAccessibilityEvent;
        public System.IObservable<(View host, AccessibilityEvent e)> SendAccessibilityEventUncheckedObs => _sendAccessibilityEventUnchecked;

        /// <summary>
        /// The tuple keeps the order of the Android parameters, so subscribers read host, info,
        /// extraDataKey and arguments together from one value.
        /// </summary>
        public override void AddExtraDataToAccessibilityNodeInfo(View host, AccessibilityNodeInfo info, string extraDataKey, Bundle arguments)
        {
            _addExtraDataToAccessibilityNodeInfo.OnNext((host, info, extraDataKey, arguments));
        }

        public override void OnInitializeAccessibilityEvent(View host, AccessibilityEvent e)
        {
            _onInitializeAccessibilityEvent.OnNext((host, e));
        }

        public override void OnInitializeAccessibilityNodeInfo(View host, AccessibilityNodeInfo info)
        {
            _onInitializeAccessibilityNodeInfo.OnNext((host, info));
        }

        public override void OnPopulateAccessibilityEvent(View host, AccessibilityEvent e)
        {
            _onPopulateAccessibilityEvent.OnNext((host, e));
        }

        /// <summary>
        /// Only the event type reaches subscribers here, because the Android callback receives no
        /// AccessibilityEvent object.
        /// </summary>
        public override void SendAccessibilityEvent(View host, EventTypes eventType)
        {
            _sendAccessibilityEvent.OnNext((host, eventType));
        }

        public override void SendAccessibilityEventUnchecked(View host, AccessibilityEvent e)
        {
            _sendAccessibilityEventUnchecked.OnNext((host, e));
        }
    }
}
