using System;
using System.Reactive;
using Android.Content;
using Recognizer.Android.Views.Initializers.Interfaces;
using Recognizer.Android.Views.Interfaces;
using Recognizer.Services.Interfaces;
using Recognizer.ViewModels.Interfaces;
using ReactiveUI;
using Splat;

namespace Recognizer.Android.Views.Initializers
{
    /// <summary>
    /// Page initializer that also makes the page the registered navigation service while it is
    /// active.
    /// </summary>
    public class NavigationPageInitializer : INavigationPageInitializer
    {
        private readonly IPageViewInitializer _pageViewInitializer;

        public NavigationPageInitializer(IPageViewInitializer pageViewInitializer = null)
        {
            _pageViewInitializer =
                pageViewInitializer ?? Locator.Current.GetService<IPageViewInitializer>();
        }

        public IObservable<Unit> InitAsync<TViewModel>(INavigationPageView<TViewModel> pageView,
            Context context)
            where TViewModel : class, IPageViewModel
        {
            pageView.WhenActivated(disposables =>
            {
                // Re-registered on every activation, so whichever navigation page was activated
                // last is what later resolves as INavigationService. The earlier registration is
                // dropped, so pages that are gone are not kept.
                Locator.CurrentMutable.UnregisterAll<INavigationService>();
                Locator.CurrentMutable.RegisterConstant<INavigationService>(pageView);
            });

            return _pageViewInitializer.InitAsync(pageView, context);
        }
    }
}
