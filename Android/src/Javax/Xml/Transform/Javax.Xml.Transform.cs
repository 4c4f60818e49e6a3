/*
 * Exposes the error, fatal-error and warning events of XML Transformer and TransformerFactory
 * objects as observables. The Events extensions wrap the given instance. Each property creates a
 * new Observable.FromEvent that adds its handler on subscription, removes it on disposal and
 * forwards only the event arguments.
 */
using System;
using System.Reactive.Linq;

namespace Javax.Xml.Transform{
	/// <summary>
	/// Overload resolution on the receiver's static type picks which of the two wrappers is
	/// returned.
	/// </summary>
	public static class EventExtensions
	{
        public static RxTransformerEvents Events(this Transformer item) {
            return new RxTransformerEvents(item);
        }
        public static RxTransformerFactoryEvents Events(this TransformerFactory item) {
            return new RxTransformerFactoryEvents(item);
        }
    }
	/// <summary>
	/// Has no base wrapper, so only the three diagnostic streams below are exposed;
	/// RxTransformerFactoryEvents repeats the same shape.
	/// </summary>
	public class RxTransformerEvents {
        private readonly Transformer _data;

        public RxTransformerEvents(Transformer data) {
            this._data = data;
        }

        public IObservable<ErrorEventArgs> Error {
            get {
                return Observable.FromEvent<EventHandler<ErrorEventArgs>, ErrorEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.Error += x, x => this._data.Error -= x);
            }
        }

        
        /// <summary>
        /// FatalError is a separate event, so a subscriber to Error alone does not see fatal
        /// reports; merge the streams to observe both.
        /// </summary>
        public IObservable<FatalErrorEventArgs> FatalError {
            get {
                return Observable.FromEvent<EventHandler<FatalErrorEventArgs>, FatalErrorEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.FatalError += x, x => this._data.FatalError -= x);
            }
        }

        
        public IObservable<WarningEventArgs> Warning {
            get {
                return Observable.FromEvent<EventHandler<WarningEventArgs>, WarningEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.Warning += x, x => this._data.Warning -= x);
            }
        }

    }


	/// <summary>
	/// Wraps a factory rather than a single transformer, and its streams attach only to the
	/// factory's own events.
	/// </summary>
	public class RxTransformerFactoryEvents {
        private readonly TransformerFactory _data;

        public RxTransformerFactoryEvents(TransformerFactory data) {
            this._data = data;
        }

        public IObservable<ErrorEventArgs> Error {
            get {
                return Observable.FromEvent<EventHandler<ErrorEventArgs>, ErrorEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.Error += x, x => this._data.Error -= x);
            }
        }

        
        public IObservable<FatalErrorEventArgs> FatalError {
            get {
                return Observable.FromEvent<EventHandler<FatalErrorEventArgs>, FatalErrorEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.FatalError += x, x => this._data.FatalError -= x);
            }
        }

        
        public IObservable<WarningEventArgs> Warning {
            get {
                return Observable.FromEvent<EventHandler<WarningEventArgs>, WarningEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.Warning += x, x => this._data.Warning -= x);
            }
        }

    }

}
