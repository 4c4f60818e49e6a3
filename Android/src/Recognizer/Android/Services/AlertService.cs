/*
 * Shows a ReactiveUI interaction's IAlert as an Android dialog and answers the interaction with
 * the user's choice. The handler builds the dialog, shows it, and returns an observable that
 * completes once the positive button, the negative button or a cancel has set the output. That
 * completion is when the interaction gets its result. The returned disposable removes the handler.
 */
using System;
using System.Reactive;
using System.Reactive.Linq;
using System.Reactive.Subjects;
using Android.App;
using Android.Content;
using Recognizer.Android.Services.Interfaces;
using Recognizer.Models;
using Recognizer.Models.Interfaces;
using ReactiveUI;

namespace Recognizer.Android.Services
{
    public class AlertService : IAlertService
    {
        public IDisposable RegisterAlert(Interaction<IAlert, bool> interaction, Context context)
        {
            return interaction.RegisterHandler<Unit>(interactionContext =>
            {
                // Completed by whichever dialog action fires, right after SetOutput; it never
                // emits a value.
                var subject = new Subject<Unit>();

                var builder = new AlertDialog.Builder(context)
                    .SetCancelable(false)
                    .SetTitle(interactionContext.Input.Title)
                    .SetMessage(interactionContext.Input.Message)
                    .SetPositiveButton(interactionContext.Input.PositiveOption, (sender, args) =>
                    {
                        interactionContext.SetOutput(true);
                        subject.OnCompleted();
                    });

                // Only an Alert gets a negative button and may be cancelled; any other IAlert can
                // close only through the positive button.
                if (interactionContext.Input is Alert alert) //Mono doesnt support is not expression
                {
                    builder.SetCancelable(true)
                    .SetNegativeButton(alert.NegativeOption, (sender, args) =>
                    {
                        interactionContext.SetOutput(false);
                        subject.OnCompleted();
                    });
                }

                AlertDialog alertDialog = builder.Show();

                alertDialog.Events().CancelEvent
                    .Do(_ =>
                    {
                        interactionContext.SetOutput(false);
                        subject.OnCompleted();
                    })
                    .Subscribe();

                return subject.AsObservable();
            });
        }//RegisterAlert()
    }
}
