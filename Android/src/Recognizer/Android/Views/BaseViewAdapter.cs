/*
 * Base RecyclerView adapter fed by a DynamicData change-set stream. When a holder is attached to
 * or detached from the window, it calls that holder's Activate or Deactivate if it implements
 * ICanBeActivated. Holders without that interface are passed over.
 */
using System.Reactive.Disposables;
using System.Reactive.Linq;
using Android.Views;
using ReactiveUI;
using DynamicData;
using ReactiveUI.AndroidX;
using Recognizer.Android.Views.Interfaces;

namespace Recognizer.Android.Views
{
    using System;

    public abstract class BaseViewAdapter<TViewModel> : ReactiveRecyclerViewAdapter<TViewModel>
    where TViewModel : class, IReactiveObject
    {
        protected BaseViewAdapter(IObservable<IChangeSet<TViewModel>> backingList) : base(backingList)
        {
        }


        public override void OnViewAttachedToWindow(Java.Lang.Object holder)
        {
            // The base handling runs first, and the holder is told afterwards.
            base.OnViewAttachedToWindow(holder);

            (holder as ICanBeActivated)?.Activate();
        }

        public override void OnViewDetachedFromWindow(Java.Lang.Object holder)
        {
            base.OnViewDetachedFromWindow(holder);

            (holder as ICanBeActivated)?.Deactivate();
        }

    }
}
