/*
 * Uploads a photo for a company and destination through the API as a JPEG multipart part,
 * optionally with one physical tag serialized to JSON, and reduces the response to a single unit
 * signal. The call goes through PublishLast, so all subscribers share one request and receive its
 * final value.
 */
using System;
using System.Reactive;
using System.Reactive.Linq;
using System.Threading;
using Recognizer.Converters.Dto.Interfaces;
using Recognizer.Extensions;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using Refit;
using Splat;

namespace Recognizer.Services
{
    public class OcrService : IOcrService
    {
        private readonly IEvrinorApi _api;
        private readonly IPhysicalTagDtoConverter _physicalTagDtoConverter;

        public OcrService(IEvrinorApi? api = null, IPhysicalTagDtoConverter? physicalTagDtoConverter = null)
        {
            _api = api ?? Locator.Current.GetService<IEvrinorApi>()!;
            _physicalTagDtoConverter = physicalTagDtoConverter ?? Locator.Current.GetService<IPhysicalTagDtoConverter>()!;
        }

        /// <summary>
        /// With no tag, null is passed in place of the tag JSON; with a tag, it is wrapped in a
        /// one-element array before it is converted.
        /// </summary>
        public IObservable<Unit> Recognize(string companyId, string destinationId, PhysicalTag? physicalTag, MediaFile photo, CancellationToken cancellationToken = default)
            => _api.SendImage(companyId, destinationId, physicalTag != null ? _physicalTagDtoConverter.ToPhysicalTagDtosJson(new[] { physicalTag }) : null, new ByteArrayPart(photo.Bytes, "image.jpg", "image/jpeg"), cancellationToken)
                   .Select(_ => Unit.Default)
                   .PublishLast()
                   .PermanentConnect();
    }
}
