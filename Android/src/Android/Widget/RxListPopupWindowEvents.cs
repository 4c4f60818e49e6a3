/*
 * Wraps a ListPopupWindow's dismiss, item-click, item-selected and nothing-selected events as
 * observables. Unlike the wrappers that derive from a base class, it has none, so these four
 * streams are all it offers. Each getter returns a new FromEvent observable whose add and remove
 * lambdas run on subscribe and on dispose.
 */
using System;
using System.Reactive.Linq;

// ReSharper disable once CheckNamespace
namespace Android.Widget
{
  public class RxListPopupWindowEvents
  {
    private readonly ListPopupWindow _data;

    /// <summary>
    /// No null check is made here, so a null widget only shows up when a subscription runs the +=
    /// on _data.
    /// </summary>
    public RxListPopupWindowEvents (ListPopupWindow data)
    {
      this._data = data;
    }

    public IObservable<EventArgs> DismissEvent
    {
      get
      {
        // The non-generic EventHandler form is used because DismissEvent carries plain EventArgs,
        // and subscribers get those args but never the sender.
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

    public IObservable<AdapterView.ItemClickEventArgs> ItemClick
    {
      get
      {
        return Observable.FromEvent<EventHandler<AdapterView.ItemClickEventArgs>, AdapterView.ItemClickEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.ItemClick += x,
          x => _data.ItemClick -= x);
      }
    }

    public IObservable<AdapterView.ItemSelectedEventArgs> ItemSelected
    {
      get
      {
        return Observable.FromEvent<EventHandler<AdapterView.ItemSelectedEventArgs>, AdapterView.ItemSelectedEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.ItemSelected += x,
          x => _data.ItemSelected -= x);
      }
    }

    public IObservable<AdapterView.NothingSelectedEventArgs> NothingSelected
    {
      get
      {
        return Observable.FromEvent<EventHandler<AdapterView.NothingSelectedEventArgs>, AdapterView.NothingSelectedEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.NothingSelected += x,
          x => _data.NothingSelected -= x);
      }
    }
  }
}
