/*
 * Exposes the runtime's process-wide unhandled-exception raiser as an observable: subscribing adds
 * a handler to the static AndroidEnvironment event, disposing removes it, and only the event
 * arguments are pushed.
 */
using System;
using Android.Runtime;
using System.Reactive.Linq;

namespace Android.Runtime{
	public static class Events
	{

        public static IObservable<RaiseThrowableEventArgs> AndroidEnvironmentUnhandledExceptionRaiser {
            get {
                return Observable.FromEvent<EventHandler<RaiseThrowableEventArgs>, RaiseThrowableEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => AndroidEnvironment.UnhandledExceptionRaiser += x, x => AndroidEnvironment.UnhandledExceptionRaiser -= x);
            }
        }

    }

}
