/*
 * Turns a MediaController's next and previous button clicks into observables, while the base class
 * receives the same controller. Each subscription hooks its own handler onto the event and unhooks
 * it on disposal.
 */
using System;
using System.Reactive.Linq;

namespace Android.Widget
{
  public class RxMediaControllerEvents
    : Views.RxViewGroupEvents
  {
    private readonly MediaController _data;

    public RxMediaControllerEvents (MediaController data) : base (data)
    {
      this._data = data;
    }

    public IObservable<EventArgs> NextClick
    {
      get
      {
        return Observable.FromEvent<EventHandler, EventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.NextClick += x,
          x => _data.NextClick -= x);
      }
    }

    public IObservable<EventArgs> PreviousClick
    {
      get
      {
        // Only the EventArgs reach observers, so code that needs the controller must capture the
        // one passed to the constructor.
        return Observable.FromEvent<EventHandler, EventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.PreviousClick += x,
          x => _data.PreviousClick -= x);
      }
    }
  }
}
