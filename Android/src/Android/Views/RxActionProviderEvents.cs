/*
 * Gives Android view types an Events() entry point that wraps the instance in a matching Rx events
 * object, and turns the ActionProvider Visibility event into an observable. Each Events() call
 * builds a new wrapper around the same instance, and nothing is cached between calls.
 */
using System;
using System.Reactive.Linq;
using Android.Runtime;

namespace Android.Views
{
    public static class EventExtensions
    {
        public static RxActionProviderEvents Events(this ActionProvider item)
        {
            return new RxActionProviderEvents(item);
        }

        public static RxGestureDetectorEvents Events(this GestureDetector item)
        {
            return new RxGestureDetectorEvents(item);
        }

        public static RxTextureViewEvents Events(this TextureView item)
        {
            return new RxTextureViewEvents(item);
        }

        public static RxViewEvents Events(this View item)
        {
            return new RxViewEvents(item);
        }

        public static RxViewGroupEvents Events(this ViewGroup item)
        {
            return new RxViewGroupEvents(item);
        }

        public static RxViewStubEvents Events(this ViewStub item)
        {
            return new RxViewStubEvents(item);
        }

        public static RxViewTreeObserverEvents Events(this ViewTreeObserver item)
        {
            return new RxViewTreeObserverEvents(item);
        }

        public static RxWindowEvents Events(this Window item)
        {
            return new RxWindowEvents(item);
        }
    }

    /// <summary>
    /// Preserve with AllMembers keeps the Xamarin linker from stripping any member of this wrapper.
    /// </summary>
    [Preserve(AllMembers = true)]
    public class RxActionProviderEvents
    {
        /// <summary>
        /// Each add and remove lambda reads this field, so every subscription attaches to and
        /// detaches from the one provider passed in.
        /// </summary>
        readonly ActionProvider _data;

        public RxActionProviderEvents(ActionProvider data)
        {
            _data = data;
        }

        /// <summary>
        /// Subscribing attaches a handler that forwards only the event args and drops the sender.
        /// Disposing the subscription detaches it. The sequence never completes on its own, and
        /// each read of the property builds a new observable.
        /// </summary>
        public IObservable<ActionProvider.VisibilityEventArgs> Visibility => Observable.FromEvent
            <EventHandler<ActionProvider.VisibilityEventArgs>,ActionProvider.VisibilityEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Visibility += x, x => _data.Visibility -= x);

    }
}
