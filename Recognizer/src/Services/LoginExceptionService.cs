/*
 * Extends ExceptionService so that invalid-credential failures show their own message and are not
 * logged, while every other exception follows the base mapping.
 */
using System;
using System.Reactive;
using Recognizer.Exceptions;
using Recognizer.Resources;
using Recognizer.Services.Interfaces;

namespace Recognizer.Services
{
    public class LoginExceptionService : ExceptionService, ILoginExceptionService
    {
        public override void Handle(Exception exception)
        {
            if (exception is InvalidCredentialsException)
            {
                SendErrorMessage(AppResources.InvalidCredentialsErrorMessage);
                return;
            }

            base.Handle(exception);
        }
    }
}
