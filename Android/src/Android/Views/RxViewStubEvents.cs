/*
 * Extends the inherited view observables with an observable for a ViewStub's InflateEvent. The
 * stub is also kept under its own type, so this event can be reached without a cast.
 */
#pragma warning disable CS1591
using System;
using System.Reactive.Linq;
using Android.Views;

namespace Android.Views
{
	public class RxViewStubEvents : RxViewEvents
	{
		readonly ViewStub _data;

		public RxViewStubEvents(ViewStub data)
			: base(data)
		{
			_data = data;
		}

		/// <summary>
		/// Subscribing adds a handler to InflateEvent and disposing removes it; only the event args
		/// are emitted, and the sender is dropped.
		/// </summary>
		public IObservable<ViewStub.InflateEventArgs> InflateEvent => Observable.FromEvent<EventHandler<ViewStub.InflateEventArgs>, ViewStub.InflateEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.InflateEvent += x, x => _data.InflateEvent -= x);
	}
}
