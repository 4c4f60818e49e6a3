/*
 * Adds observables for a ViewGroup's animation and child add and remove events on top of the
 * view-level ones inherited from RxViewEvents. The same ViewGroup goes to the base constructor and
 * is also kept in a field typed as ViewGroup, which lets these properties reach ViewGroup-only
 * events. Each property read builds a new FromEvent observable: subscribing attaches a handler,
 * disposing detaches it, and only the event args are emitted.
 */
#pragma warning disable CS1591
using System;
using System.Reactive.Linq;
using Android.Views;
using Android.Views.Animations;

namespace Android.Views
{
	public class RxViewGroupEvents : RxViewEvents
	{
		/// <summary>
		/// The field is typed as ViewGroup rather than View, so events such as ChildViewAdded can
		/// be reached without a cast.
		/// </summary>
		readonly ViewGroup _data;

		public RxViewGroupEvents(ViewGroup data)
			: base(data)
		{
			_data = data;
		}

		/// <summary>
		/// Observers of one returned instance share a single attached handler, but reading the
		/// property twice attaches two separate handlers.
		/// </summary>
		public IObservable<Animation.AnimationEndEventArgs> AnimationEnd => Observable.FromEvent<EventHandler<Animation.AnimationEndEventArgs>, Animation.AnimationEndEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.AnimationEnd += x, x => _data.AnimationEnd -= x);
		public IObservable<Animation.AnimationRepeatEventArgs> AnimationRepeat => Observable.FromEvent<EventHandler<Animation.AnimationRepeatEventArgs>, Animation.AnimationRepeatEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.AnimationRepeat += x, x => _data.AnimationRepeat -= x);
		public IObservable<Animation.AnimationStartEventArgs> AnimationStart => Observable.FromEvent<EventHandler<Animation.AnimationStartEventArgs>, Animation.AnimationStartEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.AnimationStart += x, x => _data.AnimationStart -= x);
		/// <summary>
		/// The args are forwarded unchanged, so subscribers get the child details that the
		/// ViewGroup event supplies.
		/// </summary>
		public IObservable<ViewGroup.ChildViewAddedEventArgs> ChildViewAdded => Observable.FromEvent<EventHandler<ViewGroup.ChildViewAddedEventArgs>, ViewGroup.ChildViewAddedEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.ChildViewAdded += x, x => _data.ChildViewAdded -= x);
		public IObservable<ViewGroup.ChildViewRemovedEventArgs> ChildViewRemoved => Observable.FromEvent<EventHandler<ViewGroup.ChildViewRemovedEventArgs>, ViewGroup.ChildViewRemovedEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.ChildViewRemoved += x, x => _data.ChildViewRemoved -= x);
	}
}
