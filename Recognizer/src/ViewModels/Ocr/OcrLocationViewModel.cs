/*
 * Presents one geocoded location from an OCR result as display text, made of an address string and
 * a confidence shown as a percentage.
 */
using Recognizer.Converters.Dto.Interfaces;
using Recognizer.Models;
using Splat;

namespace Recognizer.ViewModels.Ocr
{
    public class OcrLocationViewModel : BaseViewModel
    {
        private const int MaximumConfidence = 10;

        public OcrLocationViewModel(Location location, int confidence, IAddressConverter addressConverter = null)
        {
            Confidence = confidence;
            addressConverter ??= Locator.Current.GetService<IAddressConverter>();
            Address = addressConverter.ConvertToString(location.Address);
            // Confidence is divided by 10 and formatted with no decimals, so 7 becomes 70%, then
            // left-padded to width 5 so the values line up.
            Accuracy = (Confidence / (float) MaximumConfidence).ToString("P0").PadLeft(5);
        }

        /// <summary>
        /// Takes already formatted text; Confidence stays 0 here, so these entries sort first in a
        /// result list.
        /// </summary>
        public OcrLocationViewModel(string address, string accuracy)
        {
            Address = address;
            Accuracy = accuracy;
        }

        public string Address { get; }

        public string Accuracy { get; }

        public int Confidence { get; }
    }
}
