/*
 * Base class giving each view model an activator for ReactiveUI WhenActivated blocks.
 */
using ReactiveUI;

namespace Recognizer.ViewModels
{
    public class BaseViewModel : ReactiveObject, IActivatableViewModel
    {
        public ViewModelActivator Activator { get; } = new ViewModelActivator();
    }
}
