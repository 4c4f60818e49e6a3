/*
 * Immutable result holding a list of OCR locations and a status; the list is stored by reference,
 * so whoever holds it can still change its contents.
 */
using System.Collections.Generic;

namespace Recognizer.Models
{
    public class OcrResult
    {
        public OcrResult(List<OcrLocation> locations, OcrStatus status)
        {
            Locations = locations;
            Status = status;
        }

        public List<OcrLocation> Locations { get; }

        public OcrStatus Status { get; }
    }
}
