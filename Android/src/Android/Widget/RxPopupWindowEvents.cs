/*
 * Wraps a PopupWindow's dismiss and touch-intercept events as observables, without a base class.
 * Each subscription adds one handler to the window's event and removes it on disposal, and only
 * the event args are passed on.
 */
using System;
using System.Reactive.Linq;

// ReSharper disable once CheckNamespace
namespace Android.Widget
{
  public class RxPopupWindowEvents
  {
    private readonly PopupWindow _data;

    public RxPopupWindowEvents (PopupWindow data)
    {
      this._data = data;
    }

    public IObservable<EventArgs> DismissEvent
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
          x => _data.DismissEvent += x,
          x => _data.DismissEvent -= x);
      }
    }

    public IObservable<Views.View.TouchEventArgs> TouchIntercepted
    {
      get
      {
        // The observable never completes, so disposing the subscription is the only way to detach
        // from TouchIntercepted.
        return Observable.FromEvent<EventHandler<Views.View.TouchEventArgs>, Views.View.TouchEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.TouchIntercepted += x,
          x => _data.TouchIntercepted -= x);
      }
    }
  }
}
