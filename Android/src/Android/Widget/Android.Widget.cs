/*
 * Turns the events of Android widget objects into IObservable streams for use with Reactive
 * Extensions. The Events extension methods choose a wrapper from the receiver's compile-time type.
 * Each wrapper keeps the widget and also hands it to its base wrapper, so a derived wrapper
 * exposes its own streams and those of the types it extends. Every stream property builds a fresh
 * Observable.FromEvent on each read. The handler is added to the widget event when someone
 * subscribes and removed when that subscription is disposed, and only the event arguments flow on,
 * never the sender.
 */
using System;
using System.Reactive.Linq;
using Android.Runtime;
using Android.Views;
using Android.Widget;

namespace Android.Widget{
	/// <summary>
	/// These overloads are resolved at compile time, so the static type of the receiver decides the
	/// wrapper: an AutoCompleteTextView held in a TextView-typed variable gets RxTextViewEvents and
	/// has no Dismiss stream.
	/// </summary>
	public static class EventExtensions
	{
        /// <summary>
        /// Only allocates a wrapper and subscribes to nothing, so calling Events repeatedly yields
        /// independent wrappers over the same widget.
        /// </summary>
        public static RxAbsListViewEvents Events(this AbsListView item) {
            return new RxAbsListViewEvents(item);
        }
        public static RxActionMenuViewEvents Events(this ActionMenuView item) {
            return new RxActionMenuViewEvents(item);
        }
        public static RxAdapterViewEvents Events(this AdapterView item) {
            return new RxAdapterViewEvents(item);
        }
        public static RxAutoCompleteTextViewEvents Events(this AutoCompleteTextView item) {
            return new RxAutoCompleteTextViewEvents(item);
        }
        public static RxCalendarViewEvents Events(this CalendarView item) {
            return new RxCalendarViewEvents(item);
        }
        public static RxChronometerEvents Events(this Chronometer item) {
            return new RxChronometerEvents(item);
        }
        public static RxCompoundButtonEvents Events(this CompoundButton item) {
            return new RxCompoundButtonEvents(item);
        }
        public static RxDatePickerEvents Events(this DatePicker item) {
            return new RxDatePickerEvents(item);
        }
        public static RxExpandableListViewEvents Events(this ExpandableListView item) {
            return new RxExpandableListViewEvents(item);
        }
        public static RxListPopupWindowEvents Events(this ListPopupWindow item) {
            return new RxListPopupWindowEvents(item);
        }
        public static RxMediaControllerEvents Events(this MediaController item) {
            return new RxMediaControllerEvents(item);
        }
        public static RxNumberPickerEvents Events(this NumberPicker item) {
            return new RxNumberPickerEvents(item);
        }
        public static RxPopupMenuEvents Events(this PopupMenu item) {
            return new RxPopupMenuEvents(item);
        }
        public static RxPopupWindowEvents Events(this PopupWindow item) {
            return new RxPopupWindowEvents(item);
        }
        public static RxRadioGroupEvents Events(this RadioGroup item) {
            return new RxRadioGroupEvents(item);
        }
        public static RxRatingBarEvents Events(this RatingBar item) {
            return new RxRatingBarEvents(item);
        }
        public static RxSearchViewEvents Events(this SearchView item) {
            return new RxSearchViewEvents(item);
        }
        public static RxSeekBarEvents Events(this SeekBar item) {
            return new RxSeekBarEvents(item);
        }
        public static RxShareActionProviderEvents Events(this ShareActionProvider item) {
            return new RxShareActionProviderEvents(item);
        }
        /// <summary>
        /// Error is set to false, so callers get a compiler warning rather than an error, and the
        /// wrapper is still built the usual way.
        /// </summary>
        [Obsolete("This class is obsoleted in this android platform", false)]
        public static RxSlidingDrawerEvents Events(this SlidingDrawer item) {
            return new RxSlidingDrawerEvents(item);
        }
        public static RxTabHostEvents Events(this TabHost item) {
            return new RxTabHostEvents(item);
        }
        public static RxTextViewEvents Events(this TextView item) {
            return new RxTextViewEvents(item);
        }
        public static RxTimePickerEvents Events(this TimePicker item) {
            return new RxTimePickerEvents(item);
        }
        public static RxToolbarEvents Events(this Toolbar item) {
            return new RxToolbarEvents(item);
        }
        public static RxVideoViewEvents Events(this VideoView item) {
            return new RxVideoViewEvents(item);
        }
        /// <summary>
        /// Marked obsolete with a warning only; the wrapper is created exactly like the others.
        /// </summary>
        [Obsolete("This class is obsoleted in this android platform", false)]
        public static RxZoomButtonsControllerEvents Events(this ZoomButtonsController item) {
            return new RxZoomButtonsControllerEvents(item);
        }
    }


	/// <summary>
	/// The same AbsListView is passed to RxAdapterViewEvents, so the item click and selection
	/// streams come from the base class, and this class adds the list's scroll and recycler
	/// streams.
	/// </summary>
	public class RxAbsListViewEvents : RxAdapterViewEvents {
        /// <summary>
        /// Typed reference that reaches the AbsListView events without casting; each base wrapper
        /// holds the same object under its own type.
        /// </summary>
        private readonly AbsListView _data;

        public RxAbsListViewEvents(AbsListView data) : base(data) {
            this._data = data;
        }

        /// <summary>
        /// Reading the property does not touch the widget. The handler is attached only on
        /// Subscribe and detached on Dispose, so a subscription that is never disposed leaves the
        /// handler on the widget's event.
        /// </summary>
        public IObservable<AbsListView.RecyclerEventArgs> Recycler {
            get {
                // The first lambda adapts the observer's Action to the EventHandler shape the
                // event needs, dropping sender. The other two are the add and remove steps Rx runs
                // on subscribe and on dispose.
                return Observable.FromEvent<EventHandler<AbsListView.RecyclerEventArgs>, AbsListView.RecyclerEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.Recycler += x, x => this._data.Recycler -= x);
            }
        }

        
        /// <summary>
        /// Each read returns a new observable, so two reads that are subscribed separately attach
        /// two separate handlers to Scroll.
        /// </summary>
        public IObservable<AbsListView.ScrollEventArgs> Scroll {
            get {
                return Observable.FromEvent<EventHandler<AbsListView.ScrollEventArgs>, AbsListView.ScrollEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.Scroll += x, x => this._data.Scroll -= x);
            }
        }

        
        /// <summary>
        /// Like every stream here, it never completes on its own; the observer only stops receiving
        /// values when its subscription is disposed.
        /// </summary>
        public IObservable<AbsListView.ScrollStateChangedEventArgs> ScrollStateChanged {
            get {
                return Observable.FromEvent<EventHandler<AbsListView.ScrollStateChangedEventArgs>, AbsListView.ScrollStateChangedEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ScrollStateChanged += x, x => this._data.ScrollStateChanged -= x);
            }
        }

    }


	/// <summary>
	/// Adds the menu item click stream on top of the view group streams inherited from
	/// RxViewGroupEvents.
	/// </summary>
	public class RxActionMenuViewEvents : RxViewGroupEvents {
        private readonly ActionMenuView _data;

        public RxActionMenuViewEvents(ActionMenuView data) : base(data) {
            this._data = data;
        }

        public IObservable<ActionMenuView.MenuItemClickEventArgs> MenuItemClick {
            get {
                return Observable.FromEvent<EventHandler<ActionMenuView.MenuItemClickEventArgs>, ActionMenuView.MenuItemClickEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.MenuItemClick += x, x => this._data.MenuItemClick -= x);
            }
        }

    }


	/// <summary>
	/// Base for RxAbsListViewEvents, so the list wrapper inherits these item streams rather than
	/// redeclaring them.
	/// </summary>
	public class RxAdapterViewEvents : RxViewGroupEvents {
        private readonly AdapterView _data;

        public RxAdapterViewEvents(AdapterView data) : base(data) {
            this._data = data;
        }

        public IObservable<AdapterView.ItemClickEventArgs> ItemClick {
            get {
                return Observable.FromEvent<EventHandler<AdapterView.ItemClickEventArgs>, AdapterView.ItemClickEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ItemClick += x, x => this._data.ItemClick -= x);
            }
        }

        
        public IObservable<AdapterView.ItemLongClickEventArgs> ItemLongClick {
            get {
                return Observable.FromEvent<EventHandler<AdapterView.ItemLongClickEventArgs>, AdapterView.ItemLongClickEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ItemLongClick += x, x => this._data.ItemLongClick -= x);
            }
        }

        
        public IObservable<AdapterView.ItemSelectedEventArgs> ItemSelected {
            get {
                return Observable.FromEvent<EventHandler<AdapterView.ItemSelectedEventArgs>, AdapterView.ItemSelectedEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ItemSelected += x, x => this._data.ItemSelected -= x);
            }
        }

        /// <summary>
        /// Marked obsolete with only a warning. The event uses the non-generic EventHandler, so the
        /// values are plain EventArgs that carry no selection data.
        /// </summary>
        [Obsolete("Use NothingSelected event instead", false)]
        public IObservable<System.EventArgs> ItemSelectionCleared {
            get {
                return Observable.FromEvent<EventHandler, System.EventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ItemSelectionCleared += x, x => this._data.ItemSelectionCleared -= x);
            }
        }

        
        /// <summary>
        /// Replacement that the Obsolete message above points to, with typed arguments.
        /// </summary>
        public IObservable<AdapterView.NothingSelectedEventArgs> NothingSelected {
            get {
                return Observable.FromEvent<EventHandler<AdapterView.NothingSelectedEventArgs>, AdapterView.NothingSelectedEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.NothingSelected += x, x => this._data.NothingSelected -= x);
            }
        }

    }


	/// <summary>
	/// Derives from RxTextViewEvents rather than the adapter view wrapper, so it declares its own
	/// ItemClick, ItemSelected and NothingSelected streams, bound to the AutoCompleteTextView
	/// events that use AdapterView argument types.
	/// </summary>
	public class RxAutoCompleteTextViewEvents : RxTextViewEvents {
        private readonly AutoCompleteTextView _data;

        public RxAutoCompleteTextViewEvents(AutoCompleteTextView data) : base(data) {
            this._data = data;
        }

        /// <summary>
        /// Uses the non-generic EventHandler, so each value is a plain EventArgs and only the fact
        /// of dismissal is delivered.
        /// </summary>
        public IObservable<System.EventArgs> Dismiss {
            get {
                return Observable.FromEvent<EventHandler, System.EventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.Dismiss += x, x => this._data.Dismiss -= x);
            }
        }

        
        public IObservable<AdapterView.ItemClickEventArgs> ItemClick {
            get {
                return Observable.FromEvent<EventHandler<AdapterView.ItemClickEventArgs>, AdapterView.ItemClickEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ItemClick += x, x => this._data.ItemClick -= x);
            }
        }

        
        public IObservable<AdapterView.ItemSelectedEventArgs> ItemSelected {
            get {
                return Observable.FromEvent<EventHandler<AdapterView.ItemSelectedEventArgs>, AdapterView.ItemSelectedEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ItemSelected += x, x => this._data.ItemSelected -= x);
            }
        }

        /// <summary>
        /// Obsolete with a warning only; the plain EventArgs carry no data.
        /// </summary>
        [Obsolete("Use NothingSelected event instead", false)]
        public IObservable<System.EventArgs> ItemSelectionCleared {
            get {
                return Observable.FromEvent<EventHandler, System.EventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ItemSelectionCleared += x, x => this._data.ItemSelectionCleared -= x);
            }
        }

        
        public IObservable<AdapterView.NothingSelectedEventArgs> NothingSelected {
            get {
                return Observable.FromEvent<EventHandler<AdapterView.NothingSelectedEventArgs>, AdapterView.NothingSelectedEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.NothingSelected += x, x => this._data.NothingSelected -= x);
            }
        }

    }


	/// <summary>
	/// Adds the date change stream to the view group streams inherited from RxViewGroupEvents.
	/// </summary>
	public class RxCalendarViewEvents : RxViewGroupEvents {
        private readonly CalendarView _data;

        public RxCalendarViewEvents(CalendarView data) : base(data) {
            this._data = data;
        }

        public IObservable<CalendarView.DateChangeEventArgs> DateChange {
            get {
                return Observable.FromEvent<EventHandler<CalendarView.DateChangeEventArgs>, CalendarView.DateChangeEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.DateChange += x, x => this._data.DateChange -= x);
            }
        }

    }


	/// <summary>
	/// The Chronometer is passed on as a TextView, so the text view streams are also available from
	/// this wrapper.
	/// </summary>
	public class RxChronometerEvents : RxTextViewEvents {
        private readonly Chronometer _data;

        public RxChronometerEvents(Chronometer data) : base(data) {
            this._data = data;
        }

        /// <summary>
        /// Plain EventArgs per tick; dispose the subscription to detach the tick handler, since the
        /// stream does not end by itself.
        /// </summary>
        public IObservable<System.EventArgs> ChronometerTick {
            get {
                return Observable.FromEvent<EventHandler, System.EventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.ChronometerTick += x, x => this._data.ChronometerTick -= x);
            }
        }

    }


	/// <summary>
	/// Check buttons reach this through the CompoundButton overload and also inherit the text view
	/// streams.
	/// </summary>
	public class RxCompoundButtonEvents : RxTextViewEvents {
        private readonly CompoundButton _data;

        public RxCompoundButtonEvents(CompoundButton data) : base(data) {
            this._data = data;
        }

        public IObservable<CompoundButton.CheckedChangeEventArgs> CheckedChange {
            get {
                return Observable.FromEvent<EventHandler<CompoundButton.CheckedChangeEventArgs>, CompoundButton.CheckedChangeEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.CheckedChange += x, x => this._data.CheckedChange -= x);
            }
        }

    }


	/// <summary>
	/// Adds the date changed stream to the view group streams inherited from RxViewGroupEvents.
	/// </summary>
	public class RxDatePickerEvents : RxViewGroupEvents {
        private readonly DatePicker _data;

        public RxDatePickerEvents(DatePicker data) : base(data) {
            this._data = data;
        }

        /// <summary>
        /// Each emission is the DateChangedEventArgs instance raised by the picker; the sender
        /// picker is not included.
        /// </summary>
        public IObservable<DatePicker.DateChangedEventArgs> DateChanged {
            get {
                return Observable.FromEvent<EventHandler<DatePicker.DateChangedEventArgs>, DatePicker.DateChangedEventArgs>(
                    eventHandler => (sender, e) => eventHandler(e),
                    x => this._data.DateChanged += x, x => this._data.DateChanged -= x);
            }
        }

    }

}
