/*
 * Base for activities that own a page view model. On creation it resolves a view model factory
 * from the Splat locator and builds the view model from a bundle. It then runs the page
 * initializer, passing itself as both arguments, and keeps the result as CreationInit so
 * subclasses can chain setup onto it.
 */
using Android.OS;
using Recognizer.Android.Views.Initializers.Interfaces;
using Recognizer.Android.Views.Interfaces;
using Recognizer.Extensions;
using Recognizer.Factory.Interfaces;
using Recognizer.Services.Interfaces;
using Recognizer.ViewModels.Interfaces;
using ReactiveUI.AndroidX;
using Splat;
using System;
using System.Reactive;
using System.Reactive.Linq;

namespace Recognizer.Android.Views
{
    public abstract class BaseActivity<TViewModel> : ReactiveAppCompatActivity<TViewModel>, INavigationPageView<TViewModel>
        where TViewModel : class, IPageViewModel
    {
        public IViewModelFactory ViewModelFactory { get; set; }
        public ILoggingService LoggingService { get; set; }
        protected IObservable<Unit> CreationInit { get; private set; }

        protected override void OnCreate(Bundle savedInstanceState)
        {
            base.OnCreate(savedInstanceState);

            ViewModelFactory = Locator.Current.GetService<IViewModelFactory>();
            // Saved state wins over intent extras, so a recreated activity restores its own state.
            // If both are absent, the bundle is null.
            var viewModelBundle = savedInstanceState ?? Intent?.Extras;
            ViewModel = CreateViewModel(viewModelBundle);

            CreationInit = Locator.Current.GetService<INavigationPageInitializer>()
                .InitAsync(this, this)
                .PublishLast()
                .PermanentConnect();
        }

        /// <summary>
        /// By default this returns an observable that fails; subclasses call it for any target they
        /// do not handle.
        /// </summary>
        public virtual IObservable<Unit> Navigate<TNavigateViewModel>(TNavigateViewModel viewModel) =>
            Observable.Throw<Unit>(new ArgumentException($"Can't navigate to {typeof(TNavigateViewModel)}"));

        protected virtual TViewModel CreateViewModel(Bundle bundle) => ViewModelFactory.CreateViewModel<TViewModel>();
    }
}
