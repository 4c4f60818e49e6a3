/*
 * Exposes an Animation's start, repeat and end events as observables. The Events() extension wraps
 * the animation in a new RxAnimationEvents. Each property read builds a new observable with
 * Observable.FromEvent: subscribing adds a handler to the animation's event, disposing removes it,
 * and the sender is dropped so only the event args are emitted.
 */
#pragma warning disable CS1591
using System;
using System.Reactive.Linq;
using Android.Views.Animations;

namespace Android.Views.Animations
{
	public static class EventExtensions
	{
		public static RxAnimationEvents Events(this Animation item) => new RxAnimationEvents(item);
	}

	public class RxAnimationEvents
	{
		readonly Animation _data;

		public RxAnimationEvents(Animation data)
		{
			_data = data;
		}

		/// <summary>
		/// The conversion lambda adapts Rx's single-argument callback to the two-argument
		/// EventHandler and forwards only e, so subscribers never see the sender.
		/// </summary>
		public IObservable<Animation.AnimationEndEventArgs> AnimationEnd => Observable.FromEvent<EventHandler<Animation.AnimationEndEventArgs>, Animation.AnimationEndEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.AnimationEnd += x, x => _data.AnimationEnd -= x);
		public IObservable<Animation.AnimationRepeatEventArgs> AnimationRepeat => Observable.FromEvent<EventHandler<Animation.AnimationRepeatEventArgs>, Animation.AnimationRepeatEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.AnimationRepeat += x, x => _data.AnimationRepeat -= x);
		public IObservable<Animation.AnimationStartEventArgs> AnimationStart => Observable.FromEvent<EventHandler<Animation.AnimationStartEventArgs>, Animation.AnimationStartEventArgs>(eventHandler => (sender, e) => eventHandler.Invoke(e), x => _data.AnimationStart += x, x => _data.AnimationStart -= x);
	}
}
