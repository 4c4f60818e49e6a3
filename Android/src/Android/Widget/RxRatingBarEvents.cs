/*
 * Offers a RatingBar's rating-change event as an observable on top of the base class, which
 * receives the same bar. Subscribing attaches a handler that forwards each
 * RatingBarChangeEventArgs, and disposing detaches it.
 */
using System;
using System.Reactive.Linq;

namespace Android.Widget
{
  public class RxRatingBarEvents 
    : Views.RxViewEvents
  {
    private readonly RatingBar _data;

    public RxRatingBarEvents (RatingBar data) : base (data)
    {
      this._data = data;
    }

    public IObservable<RatingBar.RatingBarChangeEventArgs> RatingBarChange
    {
      get
      {
        return Observable.FromEvent<EventHandler<RatingBar.RatingBarChangeEventArgs>, RatingBar.RatingBarChangeEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.RatingBarChange += x,
          x => _data.RatingBarChange -= x);
      }
    }
  }
}
