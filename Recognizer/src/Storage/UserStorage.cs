/*
 * Saves, reads and removes a single User in an Akavache blob cache under one fixed key, so each
 * Save replaces the previously stored user.
 */
using System;
using System.Reactive;
using Recognizer.Models;
using Recognizer.Storage.Interface;
using Akavache;

namespace Recognizer.Storage
{
    public class UserStorage : IUserStorage
    {
        private readonly IBlobCache _blobCache;
        private const string UserStorageKey = "UserStorageKey";

        // for DI
        public UserStorage(IBlobCache blobCache = null)
        {
            // Without an injected cache, the persistent LocalMachine cache is used.
            _blobCache = blobCache ?? BlobCache.LocalMachine;
        }

        public IObservable<Unit> Save(User value) =>
            _blobCache.InsertObject(UserStorageKey, value);

        public IObservable<User> Get() =>
            _blobCache.GetObject<User>(UserStorageKey);

        public IObservable<Unit> Delete() =>
            _blobCache.InvalidateObject<User>(UserStorageKey);
    }
}
