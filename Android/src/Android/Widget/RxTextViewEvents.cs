/*
 * Turns the TextView text-change and editor-action events into observables over the inherited view
 * observables. Before-change and change notifications carry the same args type, so they are told
 * apart only by the property a caller subscribes to.
 */
using System;
using System.Reactive.Linq;
using Android.Text;
using Android.Views;

namespace Android.Widget
{
    public class RxTextViewEvents : RxViewEvents
    {
        /// <summary>
        /// Typed copy of the TextView, needed to reach its text events from the lambdas.
        /// </summary>
        readonly TextView _data;

        public RxTextViewEvents(TextView data)
            : base(data)
        {
            _data = data;
        }

        public IObservable<AfterTextChangedEventArgs> AfterTextChanged => Observable.FromEvent
            <EventHandler<AfterTextChangedEventArgs>, AfterTextChangedEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.AfterTextChanged += x, x => _data.AfterTextChanged -= x);

        /// <summary>
        /// Uses TextChangedEventArgs, the same type as TextChanged below. A subscriber to the wrong
        /// property gets values of the right type at the wrong moment.
        /// </summary>
        public IObservable<TextChangedEventArgs> BeforeTextChanged => Observable.FromEvent
            <EventHandler<TextChangedEventArgs>, TextChangedEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.BeforeTextChanged += x, x => _data.BeforeTextChanged -= x);

        /// <summary>
        /// Emits only the args. Any flag the args carry is set by the subscriber on the same object
        /// the TextView raised.
        /// </summary>
        public IObservable<TextView.EditorActionEventArgs> EditorAction => Observable.FromEvent
            <EventHandler<TextView.EditorActionEventArgs>, TextView.EditorActionEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.EditorAction += x, x => _data.EditorAction -= x);

        public IObservable<TextChangedEventArgs> TextChanged => Observable.FromEvent
<EventHandler<TextChangedEventArgs>, TextChangedEventArgs>(eventHandler =>
             (sender, e) => eventHandler(e), x => _data.TextChanged += x, x => _data.TextChanged -= x);

    }
}
