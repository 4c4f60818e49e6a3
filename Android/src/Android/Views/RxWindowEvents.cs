/*
 * Exposes two Window events, FrameMetricsAvailable and RestrictedCaptionArea, as observables. Each
 * property read creates a new FromEvent observable. Subscribing adds a handler to the window's
 * event, disposing removes it, and only the event args are emitted.
 */
#pragma warning disable CS1591
using System;
using System.Reactive.Linq;
using Android.Views;

namespace Android.Views
{
	public class RxWindowEvents
	{
		readonly Window _data;

		public RxWindowEvents(Window data)
		{
			_data = data;
		}

		public IObservable<Window.FrameMetricsAvailableEventArgs> FrameMetricsAvailable => Observable.FromEvent<EventHandler<Window.FrameMetricsAvailableEventArgs>, Window.FrameMetricsAvailableEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.FrameMetricsAvailable += x, x => _data.FrameMetricsAvailable -= x);
		/// <summary>
		/// The property keeps the Window event's name, RestrictedCaptionArea, although its args
		/// type is named RestrictedCaptionAreaChangedEventArgs.
		/// </summary>
		public IObservable<Window.RestrictedCaptionAreaChangedEventArgs> RestrictedCaptionArea => Observable.FromEvent<EventHandler<Window.RestrictedCaptionAreaChangedEventArgs>, Window.RestrictedCaptionAreaChangedEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.RestrictedCaptionArea += x, x => _data.RestrictedCaptionArea -= x);
	}
}
