/*
 * Exposes the events of an Android gesture detector, texture view and plain view as Rx observable
 * streams. Each wrapper class holds the native object it was built with, and each property builds
 * a fresh observable around one of that object's events. Subscribing attaches a handler to the
 * event, and disposing the subscription detaches it. Each stream emits only the event's argument
 * object and drops the sender. The texture-view wrapper extends the view wrapper, so it offers
 * both the view streams and its own texture streams.
 */
using System;
using System.Reactive.Linq;

using View = Android.Views.View;


namespace Android.Views
{
	/// <summary>
	/// Wraps a GestureDetector. It does not extend the view wrapper because a gesture detector is
	/// not a View, so only the four detector events listed here are available.
	/// </summary>
	public class RxGestureDetectorEvents
	{
		/// <summary>
		/// The detector whose events are bridged. It is set once in the constructor and read on
		/// every subscribe and unsubscribe.
		/// </summary>
		private readonly GestureDetector _data;

		/// <summary>
		/// The constructor does not check for null, so a null detector is not noticed until one of
		/// the streams is subscribed.
		/// </summary>
		public RxGestureDetectorEvents(GestureDetector data)
		{
			_data = data;
		}

		/// <summary>
		/// Each access to this property returns a new observable. The first lambda turns Rx's
		/// argument callback into an EventHandler that discards the sender and forwards e. The
		/// other two lambdas attach and detach that handler on the detector. The stream never
		/// completes by itself, so the subscription must be disposed to remove the handler.
		/// </summary>
		public IObservable<GestureDetector.ContextClickEventArgs> ContextClick => Observable.FromEvent<EventHandler<GestureDetector.ContextClickEventArgs>, GestureDetector.ContextClickEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.ContextClick += x,x => _data.ContextClick -= x);

		public IObservable<GestureDetector.DoubleTapEventArgs> DoubleTap => Observable.FromEvent<EventHandler<GestureDetector.DoubleTapEventArgs>, GestureDetector.DoubleTapEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.DoubleTap += x,x => _data.DoubleTap -= x);

		public IObservable<GestureDetector.DoubleTapEventEventArgs> DoubleTapEvent => Observable.FromEvent<EventHandler<GestureDetector.DoubleTapEventEventArgs>, GestureDetector.DoubleTapEventEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.DoubleTapEvent += x,x => _data.DoubleTapEvent -= x);

		public IObservable<GestureDetector.SingleTapConfirmedEventArgs> SingleTapConfirmed => Observable.FromEvent<EventHandler<GestureDetector.SingleTapConfirmedEventArgs>, GestureDetector.SingleTapConfirmedEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.SingleTapConfirmed += x,x => _data.SingleTapConfirmed -= x);
	}

	/// <summary>
	/// Adds the texture lifecycle events to the general view streams inherited from the base class.
	/// </summary>
	public class RxTextureViewEvents : RxViewEvents
	{
		/// <summary>
		/// Holds the same object that is passed to the base constructor, typed as TextureView so
		/// the texture events can be reached without a cast.
		/// </summary>
		private readonly TextureView _data;

		/// <summary>
		/// Both the base field and this field refer to the one texture view, so view streams and
		/// texture streams observe the same object.
		/// </summary>
		public RxTextureViewEvents(TextureView data) : base(data) { _data = data;}

		/// <summary>
		/// The stream delivers only the event arguments. A subscriber that needs the texture view
		/// itself must keep its own reference.
		/// </summary>
		public IObservable<TextureView.SurfaceTextureAvailableEventArgs> SurfaceTextureAvailable => Observable.FromEvent<EventHandler<TextureView.SurfaceTextureAvailableEventArgs>, TextureView.SurfaceTextureAvailableEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.SurfaceTextureAvailable += x,x => _data.SurfaceTextureAvailable -= x);

		public IObservable<TextureView.SurfaceTextureDestroyedEventArgs> SurfaceTextureDestroyed => Observable.FromEvent<EventHandler<TextureView.SurfaceTextureDestroyedEventArgs>, TextureView.SurfaceTextureDestroyedEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.SurfaceTextureDestroyed += x,x => _data.SurfaceTextureDestroyed -= x);

		public IObservable<TextureView.SurfaceTextureSizeChangedEventArgs> SurfaceTextureSizeChanged => Observable.FromEvent<EventHandler<TextureView.SurfaceTextureSizeChangedEventArgs>, TextureView.SurfaceTextureSizeChangedEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.SurfaceTextureSizeChanged += x,x => _data.SurfaceTextureSizeChanged -= x);

		public IObservable<TextureView.SurfaceTextureUpdatedEventArgs> SurfaceTextureUpdated => Observable.FromEvent<EventHandler<TextureView.SurfaceTextureUpdatedEventArgs>, TextureView.SurfaceTextureUpdatedEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.SurfaceTextureUpdated += x,x => _data.SurfaceTextureUpdated -= x);
	}

	/// <summary>
	/// Wraps any View and is the base of the texture-view wrapper. All properties follow the same
	/// pattern, differing only in which event and argument type they bridge.
	/// </summary>
	public class RxViewEvents
	{
		/// <summary>
		/// The view whose events are bridged. It is protected from reassignment and is read lazily,
		/// each time a stream is subscribed or disposed.
		/// </summary>
		private readonly View _data;

		public RxViewEvents(View data)
		{
			_data = data;
		}

		public IObservable<View.CapturedPointerEventArgs> CapturedPointer => Observable.FromEvent<EventHandler<View.CapturedPointerEventArgs>, View.CapturedPointerEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.CapturedPointer += x,x => _data.CapturedPointer -= x);

		/// <summary>
		/// Click uses the non-generic EventHandler, so its stream element type is the base
		/// EventArgs rather than a view-specific argument class.
		/// </summary>
		public IObservable<EventArgs> Click => Observable.FromEvent<EventHandler, EventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.Click += x,x => _data.Click -= x);

		public IObservable<View.ContextClickEventArgs> ContextClick => Observable.FromEvent<EventHandler<View.ContextClickEventArgs>, View.ContextClickEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.ContextClick += x,x => _data.ContextClick -= x);

		public IObservable<View.CreateContextMenuEventArgs> ContextMenuCreated => Observable.FromEvent<EventHandler<View.CreateContextMenuEventArgs>, View.CreateContextMenuEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.ContextMenuCreated += x,x => _data.ContextMenuCreated -= x);

		public IObservable<View.DragEventArgs> Drag => Observable.FromEvent<EventHandler<View.DragEventArgs>, View.DragEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.Drag += x,x => _data.Drag -= x);

		public IObservable<View.FocusChangeEventArgs> FocusChange => Observable.FromEvent<EventHandler<View.FocusChangeEventArgs>, View.FocusChangeEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.FocusChange += x,x => _data.FocusChange -= x);

		public IObservable<View.GenericMotionEventArgs> GenericMotion => Observable.FromEvent<EventHandler<View.GenericMotionEventArgs>, View.GenericMotionEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.GenericMotion += x,x => _data.GenericMotion -= x);

		public IObservable<View.HoverEventArgs> Hover => Observable.FromEvent<EventHandler<View.HoverEventArgs>, View.HoverEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.Hover += x,x => _data.Hover -= x);

		public IObservable<View.KeyEventArgs> KeyPress => Observable.FromEvent<EventHandler<View.KeyEventArgs>, View.KeyEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.KeyPress += x,x => _data.KeyPress -= x);

		public IObservable<View.LayoutChangeEventArgs> LayoutChange => Observable.FromEvent<EventHandler<View.LayoutChangeEventArgs>, View.LayoutChangeEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.LayoutChange += x,x => _data.LayoutChange -= x);

		/// <summary>
		/// The LongClickEventArgs value is passed straight through to subscribers, so any field a
		/// subscriber sets on it is set on the same object the view raised.
		/// </summary>
		public IObservable<View.LongClickEventArgs> LongClick => Observable.FromEvent<EventHandler<View.LongClickEventArgs>, View.LongClickEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.LongClick += x,x => _data.LongClick -= x);

		public IObservable<View.ScrollChangeEventArgs> ScrollChange => Observable.FromEvent<EventHandler<View.ScrollChangeEventArgs>, View.ScrollChangeEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.ScrollChange += x,x => _data.ScrollChange -= x);

		public IObservable<View.SystemUiVisibilityChangeEventArgs> SystemUiVisibilityChange => Observable.FromEvent<EventHandler<View.SystemUiVisibilityChangeEventArgs>, View.SystemUiVisibilityChangeEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.SystemUiVisibilityChange += x,x => _data.SystemUiVisibilityChange -= x);

		/// <summary>
		/// Touch events can fire many times per gesture, and every one reaches each active
		/// subscriber through its own attached handler.
		/// </summary>
		public IObservable<View.TouchEventArgs> Touch => Observable.FromEvent<EventHandler<View.TouchEventArgs>, View.TouchEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.Touch += x,x => _data.Touch -= x);

		public IObservable<View.UnhandledKeyEventEventArgs> UnhandledKeyEvent => Observable.FromEvent<EventHandler<View.UnhandledKeyEventEventArgs>, View.UnhandledKeyEventEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.UnhandledKeyEvent += x,x => _data.UnhandledKeyEvent -= x);

		public IObservable<View.ViewAttachedToWindowEventArgs> ViewAttachedToWindow => Observable.FromEvent<EventHandler<View.ViewAttachedToWindowEventArgs>, View.ViewAttachedToWindowEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.ViewAttachedToWindow += x,x => _data.ViewAttachedToWindow -= x);

		/// <summary>
		/// This stream, like the others, stays attached to the view until the subscription is
		/// disposed. Disposing it is what releases the handler from the view.
		/// </summary>
		public IObservable<View.ViewDetachedFromWindowEventArgs> ViewDetachedFromWindow => Observable.FromEvent<EventHandler<View.ViewDetachedFromWindowEventArgs>, View.ViewDetachedFromWindowEventArgs>(eventHandler => {return (sender, e) => { eventHandler(e); };},x => _data.ViewDetachedFromWindow += x,x => _data.ViewDetachedFromWindow -= x);
	}
}
