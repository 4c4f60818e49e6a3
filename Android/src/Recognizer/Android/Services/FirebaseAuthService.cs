/*
 * Signs a user in with email and password through Firebase and builds the app's User from the
 * custom claims in the ID token. Login maps Firebase errors to app exceptions. CreateUser then
 * fetches the token, reads its CustomClaims JSON, converts it and passes the result to the user
 * factory.
 */
using System;
using System.Reactive.Linq;
using System.Reactive.Threading.Tasks;
using Firebase.Auth;
using Recognizer.Converters;
using Recognizer.Converters.Dto.Interfaces;
using Recognizer.Exceptions;
using Recognizer.Factory.Interfaces;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using Recognizer.Dto;
using Splat;

namespace Recognizer.Android.Services
{
    public class FirebaseAuthService : IFirebaseAuthService
    {
        private readonly ICustomClaimDtoConverter _customClaimDtoConverter;
        private readonly IUserFactory _userFactory;

        public FirebaseAuthService(ICustomClaimDtoConverter customClaimDtoConverter = null,
            IUserFactory userFactory = null)
        {
            // Dependencies that are not passed in are resolved from the Splat locator.
            _customClaimDtoConverter = customClaimDtoConverter ?? Locator.Current.GetService<ICustomClaimDtoConverter>();
            _userFactory = userFactory ?? Locator.Current.GetService<IUserFactory>();
        }

        public string CurrentUserEmail => FirebaseAuth.Instance.CurrentUser?.Email;

        public IObservable<User> Login(string username, string password)
        {
            // The Catch steps map sign-in errors, and CreateUser runs only after sign-in succeeds,
            // so the token belongs to the new user.
            return FirebaseAuth.Instance
                .SignInWithEmailAndPasswordAsync(username, password)
                .ToObservable()
                .Catch<IAuthResult, Firebase.FirebaseNetworkException>(e =>
                {
                    // Any Firebase network failure becomes a NetworkException.
                    throw new NetworkException();
                })
                .Catch<IAuthResult, FirebaseAuthException>(e => //Firebase throws many child types of these base types, hence they are handled here
                {
                    // Both a wrong password and an unknown or disabled user become
                    // InvalidCredentialsException; other auth errors are rethrown unchanged.
                    if (e is FirebaseAuthInvalidCredentialsException || e is FirebaseAuthInvalidUserException)
                    {
                        throw new InvalidCredentialsException();
                    }

                    throw e;
                })
                .SelectMany(CreateUser);
        }//Login()

        private IObservable<User> CreateUser(IAuthResult authResult)
        {
            return authResult.User
                .GetIdTokenAsync(false)
                .ToObservable()
                .Select(tokenResult =>
                {
                    // Without a CustomClaims entry the chain passes null on and skips the
                    // converter, so the factory receives null claims.
                    if (!tokenResult.Claims.ContainsKey("CustomClaims"))
                    {
                        return null;
                    }

                    // The claim is read as a JSON string; any other type makes the cast throw and
                    // fails the observable.
                    return (string)tokenResult.Claims["CustomClaims"];
                })
                .Select(customClaimsString =>
                {
                    if (customClaimsString is null)
                    {
                        return null;
                    }

                    return _customClaimDtoConverter.FromJson(customClaimsString);
                })
                .Select(customClaims => _userFactory.Create(customClaims));
        } //CreateUser()
    }
}
