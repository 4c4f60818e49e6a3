/*
 * Launcher screen that keeps no history entry. After base setup it shows its layout and turns
 * navigation requests from its view model into starting the login or destinations activity,
 * without a transition animation.
 */
using Android.App;
using Android.Content.PM;
using Android.OS;
using Recognizer.ViewModels;
using Recognizer.ViewModels.Interfaces;
using ReactiveUI;
using System;
using System.Reactive;
using System.Reactive.Linq;

namespace Recognizer.Android.Views
{
    [Activity(Theme = "@style/LaunchTheme", MainLauncher = true, NoHistory = true, ScreenOrientation = ScreenOrientation.Portrait)]
    public class LaunchActivity : BaseActivity<LaunchViewModel>
    {
        protected override void OnCreate(Bundle savedInstanceState)
        {
            base.OnCreate(savedInstanceState);

            SetContentView(Resource.Layout.LaunchActivity_Layout);
            this.WireUpControls();
        }

        public override IObservable<Unit> Navigate<TTargetViewModel>(TTargetViewModel viewModel)
        {
            // The checks run in order, so a view model that implements both interfaces opens the
            // login screen.
            if (viewModel is ILoginViewModel)
                return Observable.Start(() =>
                {
                    StartActivity(typeof(LoginActivity));
                    DisableTransitionAnimation();
                });

            if (viewModel is IAvailableDestinationsViewModel availableDestinationsViewModel)
                return Observable.Start(() =>
                {
                    var intent = AvailableDestinationsActivity.CreateIntent(this, availableDestinationsViewModel);

                    StartActivity(intent);
                    DisableTransitionAnimation();
                });

            // Any other target gets the base error observable.
            return base.Navigate(viewModel);
        }

        private void DisableTransitionAnimation()
        {
            // Zero for both the enter and exit animations makes the switch from the launch screen
            // instant.
            OverridePendingTransition(0, 0);
        }
    }
}
