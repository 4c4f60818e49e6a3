/*
 * Signs a user in through the Firebase auth service and saves the returned user to local storage.
 * Logout signs out and then deletes the stored user. Both dependencies fall back to the Splat
 * locator when they are not passed in.
 */
using System;
using System.Reactive;
using System.Reactive.Linq;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using Recognizer.Storage.Interface;
using ReactiveUI;
using Recognizer.Extensions;
using Splat;

namespace Recognizer.Services
{
    public class AuthService : IAuthService
    {
        private readonly IFirebaseAuthService _firebaseAuthService;
        private readonly IUserStorage _userStorage;

        public AuthService(
            IFirebaseAuthService firebaseAuthService = null,
            IUserStorage userStorage = null
        )
        {
            _firebaseAuthService = firebaseAuthService ?? Locator.Current.GetService<IFirebaseAuthService>();
            _userStorage = userStorage ?? Locator.Current.GetService<IUserStorage>();
        }

        public IObservable<User> Login(string username, string password)
        {
            // A user is emitted only after its Save completes, so subscribers see a user that is
            // already stored; PublishLast shares one login-and-save run and replays the last user
            // to late subscribers.
            return _firebaseAuthService.Login(username, password)
                .SelectMany(user => _userStorage.Save(user)
                    .Select(_ => user))
                .PublishLast()
                .PermanentConnect();
        }

        public IObservable<Unit> Logout()
        {
            // Sign-out is a plain call; the returned observable covers only the deletion of the
            // stored user.
            _firebaseAuthService.Logout();

            return _userStorage.Delete();
        }
    }
}
