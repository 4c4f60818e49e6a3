/*
 * Offers a RadioGroup's checked-change event as an observable and passes the group on to the base
 * class as well. The handler is attached for each subscription and detached when that subscription
 * is disposed, and the sender is dropped.
 */
using System;
using System.Reactive.Linq;

namespace Android.Widget
{
  public class RxRadioGroupEvents
    : Views.RxViewGroupEvents
  {
    private readonly RadioGroup _data;

    public RxRadioGroupEvents (RadioGroup data) : base (data)
    {
      this._data = data;
    }

    public IObservable<RadioGroup.CheckedChangeEventArgs> CheckedChange
    {
      get
      {
        return Observable.FromEvent<EventHandler<RadioGroup.CheckedChangeEventArgs>, RadioGroup.CheckedChangeEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.CheckedChange += x,
          x => _data.CheckedChange -= x);
      }
    }
  }
}
