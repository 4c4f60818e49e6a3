/*
 * Adds HTTP-status rules for Refit API errors on top of the base exception handling. A 401 starts
 * a forced logout when a logout service was given, and otherwise shows an unauthorized message. A
 * 403 shows a forbidden message. Every other exception, including API errors with other status
 * codes, goes to the base handler.
 */
using Recognizer.Services.Interfaces;
using System;
using System.Net;
using Recognizer.Resources;
using Refit;

namespace Recognizer.Services
{
    public class AuthorizedExceptionService : ExceptionService, IAuthorizedExceptionService
    {
        private readonly ILogoutService _logoutService;

        public AuthorizedExceptionService(ILogoutService logoutService, ILoggingService loggingService = null) : base(loggingService)
        {
            _logoutService = logoutService;
        }

        public override void Handle(Exception exception)
        {
            if (exception is ApiException apiException)
            {
                switch (apiException.StatusCode)
                {
                    case HttpStatusCode.Unauthorized:
                        if (_logoutService != null)
                        {
                            // Execute returns a cold observable, so the Subscribe call is what
                            // actually runs the forced logout.
                            _logoutService.ForceLogoutCommand
                                .Execute()
                                .Subscribe();

                            return;
                        }

                        SendErrorMessage(AppResources.UnauthorizedAccessErrorMessage);
                        return;
                    case HttpStatusCode.Forbidden:
                        SendErrorMessage(AppResources.ForbiddenErrorMessage);
                        return;
                }
            }

            base.Handle(exception);
        }
    }
}
