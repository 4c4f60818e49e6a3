/*
 * Gives a reactive RecyclerView holder two signal streams, Activated and Deactivated. They fire
 * when Activate and Deactivate are called, which BaseViewAdapter does on attach and detach. Each
 * stream is a plain Subject, so a subscriber only receives signals sent after it subscribed.
 */
using System;
using System.Reactive;
using System.Reactive.Linq;
using System.Reactive.Subjects;
using System.Runtime.CompilerServices;
using Android.Views;
using Recognizer.Android.Views.Interfaces;
using ReactiveUI;
using ReactiveUI.AndroidX;

namespace Recognizer.Android.Views
{
    public class BaseViewHolder<TViewModel> : ReactiveRecyclerViewViewHolder<TViewModel>, ICanBeActivated
    where TViewModel : class, IReactiveObject
    {
        private readonly Subject<Unit> _activated = new Subject<Unit>();
        private readonly Subject<Unit> _deactivated = new Subject<Unit>();

        protected BaseViewHolder(View view) : base(view)
        {
        }

        /// <summary>
        /// AsObservable hides the subject, so subscribers cannot push signals themselves.
        /// </summary>
        public IObservable<Unit> Activated => _activated.AsObservable();
        public IObservable<Unit> Deactivated => _deactivated.AsObservable();

        public void Activate()
        {
            _activated.OnNext(Unit.Default);
        }

        public void Deactivate()
        {
            _deactivated.OnNext(Unit.Default);
        }
    }
}
