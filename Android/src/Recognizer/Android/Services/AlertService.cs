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
            // The handler completes only after the user answers, so the interaction waits for the
            // dialog to close.
            return interaction.RegisterHandler<Unit>(y =>
            {
                var subject = new Subject<Unit>();

                // Without a negative option the dialog cannot be cancelled, so the positive button
                // is the only way out.
                var x = new AlertDialog.Builder(context)
                    .SetCancelable(false)
                    .SetTitle(y.Input.Title)
                    .SetMessage(y.Input.Message)
                    .SetPositiveButton(y.Input.PositiveOption, (sender, args) =>
                    {
                        y.SetOutput(true);
                        subject.OnCompleted();
                    });

                // Only an Alert carries a negative option; it also makes the dialog cancellable,
                // and a cancel counts as false.
                if (y.Input is Alert alert) //Mono doesnt support is not expression
                {
                    x.SetCancelable(true)
                    .SetNegativeButton(alert.NegativeOption, (sender, args) =>
                    {
                        y.SetOutput(false);
                        subject.OnCompleted();
                    });
                }

                AlertDialog alertDialog = x.Show();

                // Back press or outside tap arrives here, not through a button, so it has to set
                // the output too.
                alertDialog.Events().CancelEvent
                    .Do(_ =>
                    {
                        y.SetOutput(false);
                        subject.OnCompleted();
                    })
                    .Subscribe();

                return subject.AsObservable();
            });
        }//RegisterAlert()
    }
}
