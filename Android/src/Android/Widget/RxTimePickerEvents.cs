/*
 * Exposes the TimePicker TimeChanged event as an observable, layered on the view-group wrapper by
 * passing the same picker to its base.
 */
using System;
using System.Reactive.Linq;
using Android.Views;

namespace Android.Widget
{
    public class RxTimePickerEvents : RxViewGroupEvents
    {
        readonly TimePicker _data;

        public RxTimePickerEvents(TimePicker data)
            : base(data)
        {
            _data = data;
        }

        public IObservable<TimePicker.TimeChangedEventArgs> TimeChanged => Observable.FromEvent
            <EventHandler<TimePicker.TimeChangedEventArgs>, TimePicker.TimeChangedEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.TimeChanged += x, x => _data.TimeChanged -= x);

    }
}
