/*
 * Holds the message and the candidate locations for one OCR result. The status constructor maps
 * the OCR status to a resource message and delegates to the string constructor. That constructor
 * loads the locations into a DynamicData source list and exposes them as a change-set stream
 * sorted by ascending confidence.
 */
using System;
using System.Collections.Generic;
using System.Reactive;
using DynamicData;
using DynamicData.Binding;
using Recognizer.Models;
using Recognizer.Resources;

namespace Recognizer.ViewModels.Ocr
{
    public class OcrResultViewModel : BaseViewModel
    {
        public OcrResultViewModel(OcrStatus ocrStatus, IEnumerable<OcrLocationViewModel> locationViewModels) : this(ToString(ocrStatus),
            locationViewModels)
        {
        }

        public OcrResultViewModel(string ocrResultMessage, IEnumerable<OcrLocationViewModel> locationViewModels)
        {
            OcrResultMessage = ocrResultMessage;
            #region Observable for LocationViewModels

            var observableForLocationViewModels = new SourceList<OcrLocationViewModel>();
            observableForLocationViewModels.AddRange(locationViewModels);
            // The source list is reachable only through this pipeline, so the locations are fixed
            // after construction; each subscriber receives them sorted from the lowest confidence
            // to the highest.
            LocationViewModels = observableForLocationViewModels
                .Connect()
                .Sort(SortExpressionComparer<OcrLocationViewModel>.Ascending(x => x.Confidence), SortOptions.None, null, null);

            #endregion
        }

        public IObservable<IChangeSet<OcrLocationViewModel>> LocationViewModels { get; }

        public string OcrResultMessage { get; }

        private static string ToString(OcrStatus ocrStatus)
        {
            switch (ocrStatus)
            {
                case OcrStatus.Success:
                    return AppResources.OcrResultSuccessMessage;
                case OcrStatus.OcrFailed:
                    return AppResources.OcrResultFailedMessage;
                case OcrStatus.GeocodingFailed:
                    return AppResources.OcrResultGeocodingFailedMessage;
                default:
                    // An unlisted status throws, which aborts construction of the view model.
                    throw new ArgumentOutOfRangeException(nameof(ocrStatus), ocrStatus, null);
            }
        }
    }
}
