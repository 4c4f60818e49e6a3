/*
 * Exposes an ExpandableListView's child-click, group-click, group-collapse and group-expand events
 * as Rx observables. Each property builds a fresh observable with Observable.FromEvent, which adds
 * a handler to the widget's event when someone subscribes and removes it when that subscription is
 * disposed. Nothing is attached to the widget until a subscription starts.
 */
using System;
using System.Reactive.Linq;

namespace Android.Widget
{
  public class RxExpandableListViewEvents 
  	: RxAbsListViewEvents
  {
    private readonly ExpandableListView _data;

    /// <summary>
    /// The same widget goes to the base class and into _data, so both layers act on one instance.
    /// </summary>
    public RxExpandableListViewEvents (ExpandableListView data) : base (data)
    {
      this._data = data;
    }

    public IObservable<ExpandableListView.ChildClickEventArgs> ChildClick
    {
      get
      {
        // The conversion lambda turns the observer's OnNext into an EventHandler that drops the
        // sender and forwards only the args, and the stream never completes on its own.
        return Observable.FromEvent<EventHandler<ExpandableListView.ChildClickEventArgs>, ExpandableListView.ChildClickEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.ChildClick += x,
          x => _data.ChildClick -= x);
      }
    }

    public IObservable<ExpandableListView.GroupClickEventArgs> GroupClick
    {
      get
      {
        return Observable.FromEvent<EventHandler<ExpandableListView.GroupClickEventArgs>, ExpandableListView.GroupClickEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.GroupClick += x,
          x => _data.GroupClick -= x);
      }
    }

    public IObservable<ExpandableListView.GroupCollapseEventArgs> GroupCollapse
    {
      get
      {
        // Reading this property twice gives two separate observables, and each one adds its own
        // handler to GroupCollapse when subscribed.
        return Observable.FromEvent<EventHandler<ExpandableListView.GroupCollapseEventArgs>, ExpandableListView.GroupCollapseEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.GroupCollapse += x,
          x => _data.GroupCollapse -= x);
      }
    }

    public IObservable<ExpandableListView.GroupExpandEventArgs> GroupExpand
    {
      get
      {
        return Observable.FromEvent<EventHandler<ExpandableListView.GroupExpandEventArgs>, ExpandableListView.GroupExpandEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.GroupExpand += x,
          x => _data.GroupExpand -= x);
      }
    }
  }
}
