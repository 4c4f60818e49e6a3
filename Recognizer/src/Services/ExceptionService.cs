/*
 * Turns exceptions into user-facing error messages and publishes them on an observable stream.
 * Network failures and HTTP 500 API errors map to their own messages and are not logged; any other
 * exception is logged and reported as an unknown error. Subclasses override Handle to add cases
 * and send their messages through SendErrorMessage.
 */
using System;
using System.Net;
using System.Net.Http;
using System.Reactive.Subjects;
using System.Reactive.Linq;

using Recognizer.Services.Interfaces;
using Recognizer.Exceptions;
using System.Reactive;
using Recognizer.Resources;
using Refit;
using Splat;

namespace Recognizer.Services
{
    public class ExceptionService : IExceptionService
    {
        private readonly ILoggingService _loggingService;
        private readonly Subject<string> _errorMessages = new Subject<string>();

        public ExceptionService(
            ILoggingService? loggingService = null)
        {
            _loggingService = loggingService ?? Locator.Current.GetService<ILoggingService>()!;
            // A plain Subject keeps no history, so subscribers only receive messages sent after
            // they subscribe.
            ErrorMessages = _errorMessages.AsObservable();
        }

        public IObservable<string> ErrorMessages { get; }

        public virtual void Handle(Exception exception)
        {
            if (exception is HttpRequestException || exception is NetworkException)
            {
                SendErrorMessage(AppResources.NetworkConnectionErrorMessage);
                return;
            }

            // API errors with any other status code, such as 404, fall through to logging and the
            // unknown-error message.
            if (exception is ApiException apiException && apiException.StatusCode == HttpStatusCode.InternalServerError)
            {
                SendErrorMessage(AppResources.InternalServerErrorMessage);
                return;
            }

            _loggingService.Error(exception);
            SendErrorMessage(AppResources.UnknownErrorMessage);
        }

        protected void SendErrorMessage(string message) => _errorMessages.OnNext(message);
    }
}
