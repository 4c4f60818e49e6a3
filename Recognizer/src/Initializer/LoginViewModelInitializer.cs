/*
 * Wraps a general page view-model initializer so that, after it emits, the page's exception
 * handler is replaced with the login-specific one from the Splat locator. The result goes through
 * PublishLast, so every subscriber shares a single run of the inner initialization and receives
 * its last value once connected through PermanentConnect.
 */
using System;
using System.Reactive;
using System.Reactive.Linq;
using Recognizer.Extensions;
using Recognizer.Initializer.Interfaces;
using Recognizer.Services.Interfaces;
using Recognizer.ViewModels.Interfaces;
using Splat;

namespace Recognizer.Initializer
{
    public class LoginViewModelInitializer : ILoginViewModelInitializer, IPageViewModelInitializer
    {
        private readonly IPageViewModelInitializer _pageViewModelInitializer;

        public LoginViewModelInitializer(
            IPageViewModelInitializer? pageViewModelInitializer = null)
        {
            _pageViewModelInitializer = pageViewModelInitializer ?? Locator.Current.GetService<IPageViewModelInitializer>()!;
        }

        /// <summary>
        /// The handler is set inside Do, so it runs only when the inner sequence emits a value; if
        /// that sequence completes empty or errors, the login handler is never installed.
        /// </summary>
        public IObservable<Unit> InitializeAsync(IPageViewModel pageViewModel)
            => _pageViewModelInitializer.InitializeAsync(pageViewModel)
                                        .Do(_ => InitLoginExceptionHandler(pageViewModel))
                                        .PublishLast().PermanentConnect();

        private static void InitLoginExceptionHandler(IPageViewModel viewModel)
            => viewModel.ExceptionService = Locator.Current.GetService<ILoginExceptionService>()!;
    }
}
