/*
 * Exposes a PopupMenu's dismiss and menu-item-click events as observables. The class stands alone
 * with no base and holds the menu in a readonly field. Subscribing attaches a handler that
 * forwards only the event args, and disposing the subscription removes it.
 */
using System;
using System.Reactive.Linq;

// ReSharper disable once CheckNamespace
namespace Android.Widget
{
  public class RxPopupMenuEvents
  {
    private readonly PopupMenu _data;

    public RxPopupMenuEvents (PopupMenu data)
    {
      this._data = data;
    }

    public IObservable<PopupMenu.DismissEventArgs> DismissEvent
    {
      get
      {
        return Observable.FromEvent<EventHandler<PopupMenu.DismissEventArgs>, PopupMenu.DismissEventArgs>(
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

    public IObservable<PopupMenu.MenuItemClickEventArgs> MenuItemClick
    {
      get
      {
        // Each read builds a new observable, so two reads that are subscribed separately add two
        // handlers to MenuItemClick.
        return Observable.FromEvent<EventHandler<PopupMenu.MenuItemClickEventArgs>, PopupMenu.MenuItemClickEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.MenuItemClick += x,
          x => _data.MenuItemClick -= x);
      }
    }
  }
}
