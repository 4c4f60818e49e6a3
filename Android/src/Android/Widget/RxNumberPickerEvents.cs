/*
 * Presents a NumberPicker's scroll and value-change events as observables built with
 * Observable.FromEvent. The widget is stored once and also passed to the base class. Handlers
 * exist on it only for the lifetime of each subscription, and the streams never signal completion.
 */
using System;
using System.Reactive.Linq;

namespace Android.Widget
{
  public class RxNumberPickerEvents
    : Views.RxViewGroupEvents
  {
    private readonly NumberPicker _data;

    public RxNumberPickerEvents (NumberPicker data) : base (data)
    {
      this._data = data;
    }

    public IObservable<NumberPicker.ScrollEventArgs> Scroll
    {
      get
      {
        return Observable.FromEvent<EventHandler<NumberPicker.ScrollEventArgs>, NumberPicker.ScrollEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.Scroll += x,
          x => _data.Scroll -= x);
      }
    }

    public IObservable<NumberPicker.ValueChangeEventArgs> ValueChanged
    {
      get
      {
        // Each raising of ValueChanged emits one ValueChangeEventArgs, and the wrapper lambda
        // drops the sender.
        return Observable.FromEvent<EventHandler<NumberPicker.ValueChangeEventArgs>, NumberPicker.ValueChangeEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.ValueChanged += x,
          x => _data.ValueChanged -= x);
      }
    }
  }
}
