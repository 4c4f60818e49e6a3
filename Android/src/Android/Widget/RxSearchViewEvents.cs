/*
 * Exposes a SearchView's close, query-text, focus, search-click and suggestion events as
 * observables and hands the same view to the base class. Every property follows one pattern:
 * Observable.FromEvent with a lambda that drops the sender and passes the args to OnNext, plus add
 * and remove lambdas that attach to the named event when a subscription starts and detach it when
 * that subscription is disposed. Apart from the stored view, the properties share no state, so the
 * seven streams can be subscribed in any order.
 */
using System;
using System.Reactive.Linq;

// ReSharper disable once CheckNamespace
namespace Android.Widget
{
  public class RxSearchViewEvents
    : Views.RxViewGroupEvents
  {
    private readonly SearchView _data;

    public RxSearchViewEvents (SearchView data) : base (data)
    {
      this._data = data;
    }

    public IObservable<SearchView.CloseEventArgs> Close
    {
      get
      {
        return Observable.FromEvent<EventHandler<SearchView.CloseEventArgs>, SearchView.CloseEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.Close += x,
          x => _data.Close -= x);
      }
    }

    public IObservable<SearchView.QueryTextChangeEventArgs> QueryTextChange
    {
      get
      {
        // Every raising of QueryTextChange is forwarded while subscribed, and reading the property
        // again creates a separate stream with its own handler.
        return Observable.FromEvent<EventHandler<SearchView.QueryTextChangeEventArgs>, SearchView.QueryTextChangeEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.QueryTextChange += x,
          x => _data.QueryTextChange -= x);
      }
    }

    public IObservable<Views.View.FocusChangeEventArgs> QueryTextFocusChange
    {
      get
      {
        // The focus stream uses View.FocusChangeEventArgs because the query-text focus event
        // carries that type rather than a SearchView-specific one.
        return Observable.FromEvent<EventHandler<Views.View.FocusChangeEventArgs>, Views.View.FocusChangeEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.QueryTextFocusChange += x,
          x => _data.QueryTextFocusChange -= x);
      }
    }

    public IObservable<SearchView.QueryTextSubmitEventArgs> QueryTextSubmit
    {
      get
      {
        return Observable.FromEvent<EventHandler<SearchView.QueryTextSubmitEventArgs>, SearchView.QueryTextSubmitEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.QueryTextSubmit += x,
          x => _data.QueryTextSubmit -= x);
      }
    }

    public IObservable<EventArgs> SearchClick
    {
      get
      {
        // SearchClick uses the non-generic EventHandler, so observers receive bare EventArgs.
        return Observable.FromEvent<EventHandler, EventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.SearchClick += x,
          x => _data.SearchClick -= x);
      }
    }

    public IObservable<SearchView.SuggestionClickEventArgs> SuggestionClick
    {
      get
      {
        // Observers get only the args, and the SearchView itself is reachable only through the
        // instance passed to the constructor.
        return Observable.FromEvent<EventHandler<SearchView.SuggestionClickEventArgs>, SearchView.SuggestionClickEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.SuggestionClick += x,
          x => _data.SuggestionClick -= x);
      }
    }

    public IObservable<SearchView.SuggestionSelectEventArgs> SuggestionSelect
    {
      get
      {
        return Observable.FromEvent<EventHandler<SearchView.SuggestionSelectEventArgs>, SearchView.SuggestionSelectEventArgs>(
          eventHandler =>
          {
            return (sender, e) =>
            {
                eventHandler(e);
            };
          },
          x => _data.SuggestionSelect += x,
          x => _data.SuggestionSelect -= x);
      }
    }
  }
}
