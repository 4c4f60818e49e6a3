/*
 * Login form that fills its text and hints from resources and shows the app version. Once
 * CreationInit emits, it wires focus, keyboard and text events into the view model, then binds the
 * login command to the button and overlay on the main thread. A successful navigation opens the
 * destinations screen in a fresh task. The username survives recreation through instance state.
 */
using Android.App;
using Android.Content;
using Android.Content.PM;
using Android.OS;
using Android.Runtime;
using Android.Views;
using Android.Views.InputMethods;
using Android.Widget;
using Recognizer.Models;
using Recognizer.Resources;
using Recognizer.ViewModels;
using Recognizer.ViewModels.Interfaces;
using ReactiveUI;
using System;
using System.Reactive;
using System.Reactive.Linq;

namespace Recognizer.Android.Views
{
    [Activity(Theme = "@style/TransparentStatusBarTheme", ScreenOrientation = ScreenOrientation.Portrait, WindowSoftInputMode = SoftInput.AdjustResize)]
    public class LoginActivity : BaseActivity<LoginViewModel>
    {
        /// <summary>
        /// Bundle key shared by OnSaveInstanceState and CreateViewModel.
        /// </summary>
        private const string UsernameKey = "Username";

        private TextView TitleText { get; set; }
        private TextView SubtitleText { get; set; }
        private EditText Username { get; set; }
        private EditText Password { get; set; }
        private Button LoginButton { get; set; }
        private TextView VersionText { get; set; }
        private FrameLayout Overlay { get; set; }
        private FrameLayout RootLayout { get; set; }

        protected override void OnCreate(Bundle savedInstanceState)
        {
            base.OnCreate(savedInstanceState);

            SetContentView(Resource.Layout.LoginActivity_Layout);
            // This assigns the control properties from the layout by name, so it must run before
            // the lines below use them.
            this.WireUpControls();

            TitleText.Text = AppResources.LoginTitle;
            SubtitleText.Text = AppResources.LoginSubtitle;
            LoginButton.Text = AppResources.LoginButtonText;
            Username.Hint = AppResources.UsernamePlaceholder;
            Password.Hint = AppResources.PasswordPlaceholder;

            try
            {
                // Flag 0 asks for no extra package info, since only VersionName is needed. On
                // failure the error is logged and the layout's own text stays.
                VersionText.Text = PackageManager.GetPackageInfo(PackageName, 0).VersionName;
            }
            catch (PackageManager.NameNotFoundException e)
            {
                LoggingService?.Error(e, "Failed get app version");
            }

            // Nothing below runs until initialization emits. The first Do sets up event
            // subscriptions on the task pool; the second binds the command on the main thread.
            CreationInit
                .ObserveOn(RxApp.TaskpoolScheduler)
                .Do(__ =>
                {
                    // When the root layout takes focus, for example after a tap outside the
                    // fields, the keyboard is hidden.
                    RootLayout.Events().FocusChange
                        .Where(eventArgs => eventArgs.HasFocus)
                        .ObserveOn(RxApp.MainThreadScheduler)
                        .Do(_ => HideKeyboard(RootLayout))
                        .Subscribe();

                    // Event is null for plain IME actions, so the null-conditional check yields
                    // false there. In that case only the Next action moves focus on.
                    Username.Events().EditorAction
                        .Select(eventArgs => eventArgs.ActionId == ImeAction.Next || eventArgs.Event?.KeyCode == Keycode.Enter)
                        .Where(keyboardEnterPressed => keyboardEnterPressed)
                        .ObserveOn(RxApp.MainThreadScheduler)
                        .Do(_ => Password.RequestFocus())
                        .Subscribe();

                    // Done or Enter starts the same LoginCommand as the button.
                    Password.Events().EditorAction
                        .Select(eventArgs => eventArgs.ActionId == ImeAction.Done || eventArgs.Event?.KeyCode == Keycode.Enter)
                        .Where(keyboardEnterPressed => keyboardEnterPressed)
                        .Select(_ => Unit.Default)
                        .ObserveOn(RxApp.MainThreadScheduler)
                        .InvokeCommand(this, x => x.ViewModel.LoginCommand);

                    // Text is pushed 0.1 s after the last change. Typing "abc" quickly sets
                    // Username once, reading the field's current text.
                    Username.Events().TextChanged
                        .Throttle(TimeSpan.FromSeconds(0.1))
                        .ObserveOn(RxApp.MainThreadScheduler)
                        .Do(_ => ViewModel.Username = Username.Text)
                        .Subscribe();

                    Password.Events().TextChanged
                        .Throttle(TimeSpan.FromSeconds(0.1))
                        .ObserveOn(RxApp.MainThreadScheduler)
                        .Do(_ => ViewModel.Password = Password.Text)
                        .Subscribe();
                })
                .ObserveOn(RxApp.MainThreadScheduler)
                .Do(_ =>
                {
                    // The overlay is visible while login runs. Gone hides it without keeping space
                    // in the layout.
                    this.WhenAnyObservable(x => x.ViewModel.LoginCommand.IsExecuting)
                        .Select(isLoginExecuting => isLoginExecuting ? ViewStates.Visible : ViewStates.Gone)
                        .BindTo(this, x => x.Overlay.Visibility);

                    // Button clicks run the command, and the button's enabled state follows the
                    // command's CanExecute.
                    this.BindCommand(ViewModel, x => x.LoginCommand, x => x.LoginButton);
                })
                .Subscribe();
        }

        public override IObservable<Unit> Navigate<TNavigateViewModel>(TNavigateViewModel viewModel)
        {
            if (viewModel is IAvailableDestinationsViewModel availableDestinationsViewModel)
                return Observable.Start(() =>
                {
                    var intent = AvailableDestinationsActivity.CreateIntent(this, availableDestinationsViewModel);
                    // ClearTask with NewTask removes login from the back stack, so Back does not
                    // return to it.
                    intent.SetFlags(ActivityFlags.NewTask | ActivityFlags.ClearTask);

                    StartActivity(intent);
                });

            return base.Navigate(viewModel);
        }

        /// <summary>
        /// The factory is not used here. The username comes from saved state or intent extras, and
        /// is null when the key is missing.
        /// </summary>
        protected override LoginViewModel CreateViewModel(Bundle bundle) => new LoginViewModel
        {
            Username = bundle != null && bundle.ContainsKey(UsernameKey) ? bundle.GetString(UsernameKey) : null
        };

        protected override void OnSaveInstanceState(Bundle outState)
        {
            base.OnSaveInstanceState(outState);

            // A blank or whitespace username is not saved, so restoring gives null.
            if (!string.IsNullOrWhiteSpace(ViewModel.Username))
                outState.PutString(UsernameKey, ViewModel.Username);
        }

        private void HideKeyboard(View view)
        {
            var inputMethodManager = (InputMethodManager)GetSystemService(InputMethodService);
            inputMethodManager.HideSoftInputFromWindow(view.WindowToken, 0);
        }
    }
}
