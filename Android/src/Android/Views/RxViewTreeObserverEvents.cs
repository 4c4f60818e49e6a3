/*
 * Wraps a ViewTreeObserver and turns each of its events into an IObservable. Each property read
 * calls Observable.FromEvent, which adds a handler to the observer's event when subscribed and
 * removes it on dispose. The sender is discarded and only the event args are emitted. For events
 * that use the non-generic EventHandler, the stream carries plain EventArgs, which hold no data,
 * so subscribers only learn that the event fired.
 */
#pragma warning disable CS1591
using System;
using System.Reactive.Linq;
using Android.Views;

namespace Android.Views
{
	public class RxViewTreeObserverEvents
	{
		/// <summary>
		/// The observer is stored without checks, and every event property reads this same
		/// reference.
		/// </summary>
		readonly ViewTreeObserver _data;

		public RxViewTreeObserverEvents(ViewTreeObserver data)
		{
			_data = data;
		}

		/// <summary>
		/// The non-generic EventHandler gives an IObservable of EventArgs, which works only as a
		/// signal that a draw happened.
		/// </summary>
		public IObservable<EventArgs> Draw => Observable.FromEvent<EventHandler, EventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.Draw += x, x => _data.Draw -= x);
		/// <summary>
		/// GlobalFocusChange carries typed args from the observer's generic EventHandler, unlike
		/// the plain signal streams such as Draw and GlobalLayout.
		/// </summary>
		public IObservable<ViewTreeObserver.GlobalFocusChangeEventArgs> GlobalFocusChange => Observable.FromEvent<EventHandler<ViewTreeObserver.GlobalFocusChangeEventArgs>, ViewTreeObserver.GlobalFocusChangeEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.GlobalFocusChange += x, x => _data.GlobalFocusChange -= x);
		public IObservable<EventArgs> GlobalLayout => Observable.FromEvent<EventHandler, EventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.GlobalLayout += x, x => _data.GlobalLayout -= x);
		public IObservable<ViewTreeObserver.PreDrawEventArgs> PreDraw => Observable.FromEvent<EventHandler<ViewTreeObserver.PreDrawEventArgs>, ViewTreeObserver.PreDrawEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.PreDraw += x, x => _data.PreDraw -= x);
		public IObservable<EventArgs> ScrollChanged => Observable.FromEvent<EventHandler, EventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.ScrollChanged += x, x => _data.ScrollChanged -= x);
		public IObservable<ViewTreeObserver.TouchModeChangeEventArgs> TouchModeChange => Observable.FromEvent<EventHandler<ViewTreeObserver.TouchModeChangeEventArgs>, ViewTreeObserver.TouchModeChangeEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.TouchModeChange += x, x => _data.TouchModeChange -= x);
		/// <summary>
		/// WindowAttached and WindowDetached are plain signals built the same way as Draw.
		/// </summary>
		public IObservable<EventArgs> WindowAttached => Observable.FromEvent<EventHandler, EventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.WindowAttached += x, x => _data.WindowAttached -= x);
		public IObservable<EventArgs> WindowDetached => Observable.FromEvent<EventHandler, EventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.WindowDetached += x, x => _data.WindowDetached -= x);
		/// <summary>
		/// Disposing the subscription detaches the handler, so a subscription left undisposed keeps
		/// the handler on the observer.
		/// </summary>
		public IObservable<ViewTreeObserver.WindowFocusChangeEventArgs> WindowFocusChange => Observable.FromEvent<EventHandler<ViewTreeObserver.WindowFocusChangeEventArgs>, ViewTreeObserver.WindowFocusChangeEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.WindowFocusChange += x, x => _data.WindowFocusChange -= x);
	}
}
