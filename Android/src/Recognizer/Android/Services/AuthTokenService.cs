/*
 * Exposes the current Firebase user's ID token as an observable, read without forcing a refresh;
 * with no signed-in user it emits one null.
 */
using System;
using System.Reactive.Linq;
using System.Reactive.Threading.Tasks;
using Firebase.Auth;
using Recognizer.Services.Interfaces;

namespace Recognizer.Android.Services
{
    public class AuthTokenService : IAuthTokenService
    {
        public IObservable<string> Token => FirebaseAuth.Instance.CurrentUser
            ?.GetIdTokenAsync(false)
            .ToObservable()
            .Select(tokenResult => tokenResult.Token)
            ?? Observable.Return(null as string);
    }
}
