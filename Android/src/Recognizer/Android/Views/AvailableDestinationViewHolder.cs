/*
 * Shows one available destination in a RecyclerView row. The constructor finds the row's views,
 * sets fixed texts, and picks the scan button's background from the destination type passed in. It
 * then fills the name, scan count and icon whenever a view model is assigned, and binds the start
 * command to the button.
 */
using System;
using Android.Views;
using Android.Widget;
using Recognizer.Models;
using Recognizer.Resources;
using Recognizer.ViewModels;
using ReactiveUI;
using ReactiveUI.AndroidX;
using System.Reactive.Linq;
using System.Reactive.Disposables;

namespace Recognizer.Android.Views
{
    public class AvailableDestinationViewHolder : BaseViewHolder<DestinationViewModel>
    {
        public AvailableDestinationViewHolder(View view, AvailableDestinationType availableDestinationType) : base(view)
        {
            // This must run before any of the view properties below are used, because it assigns
            // them from the inflated layout.
            this.WireUpControls();

            ScanCountTitle.Text = AppResources.ScanCountTitle;
            ScanButtonText.Text = AppResources.AvailableDestinationScanButtonText;
            ScanButtonBackground.SetBackgroundResource((availableDestinationType == AvailableDestinationType.FullFlowPlusMutli) ? Resource.Drawable.ic_rounded_button_primary: Resource.Drawable.ic_rounded_button);

            // Null view models are skipped. A holder can be given several view models over its
            // life, so the row is refilled on each assignment.
            this.WhenAnyValue(x => x.ViewModel)
                .Where(viewModel => viewModel != null)
                .Do(PopulateFromViewModel)
                .Subscribe();

            // The button runs the current view model's StartRecognitionCommand and follows the
            // command's enabled state.
            this.BindCommand(ViewModel, x => x.StartRecognitionCommand, x => x.StartRecognitionButton);
        }

        TextView DestinationName { get; set; }
        ImageView DestinationIcon { get; set; }
        TextView ScanCountTitle { get; set; }
        TextView ScanCount { get; set; }
        FrameLayout ScanButtonBackground { get; set; }
        TextView ScanButtonText { get; set; }
        Button StartRecognitionButton { get; set; }

        void PopulateFromViewModel(DestinationViewModel viewModel)
        {
            DestinationName.Text = viewModel.Name;
            ScanCount.Text = viewModel.ScannedItems;           
            // Any type other than Inbound gets the outbound icon.
            DestinationIcon.SetImageResource(viewModel.Type == DestinationType.Inbound ? Resource.Drawable.ic_inbound : Resource.Drawable.ic_outbound);
        }
    }
}
