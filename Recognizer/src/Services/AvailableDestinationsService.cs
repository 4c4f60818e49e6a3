/*
 * Supplies the list of destinations and caches it in the Akavache local-machine blob cache under
 * one fixed key with a one-hour absolute expiry. Both public methods share one fetch function,
 * which asks the API for companies and flattens each company's destinations into domain objects.
 * FetchDestinations returns the cached list when there is one and fetches only on a miss.
 * FetchAndUpdateDestinations emits the cached list first and then the freshly fetched one, which
 * also updates the cache.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reactive;
using System.Reactive.Linq;
using System.Threading;
using Akavache;
using Recognizer.Converters.Dto.Interfaces;
using Recognizer.Factory.Interfaces;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using ReactiveUI;
using Serilog;
using Splat;

namespace Recognizer.Services
{
    public class AvailableDestinationsService : IAvailableDestinationsService
    {
        private const string AvailableDestinationsKey = "AvailableDestinationsKey";
        private static readonly TimeSpan ExpirationTime = TimeSpan.FromHours(1);

        private readonly IEvrinorApi _evrinorApi;
        private readonly IBlobCache _blobCache;
        private readonly IDestinationDtoConverter _destinationDtoConverter;

        public AvailableDestinationsService(
            IEvrinorApi? evrinorApi = null,
            IBlobCache? blobCache = null,
            IDestinationDtoConverter? destinationDtoConverter = null)
        {
            _evrinorApi = evrinorApi ?? Locator.Current.GetService<IEvrinorApi>()!;
            _blobCache = blobCache ?? BlobCache.LocalMachine;
            _destinationDtoConverter = destinationDtoConverter ?? Locator.Current.GetService<IDestinationDtoConverter>()!;
        }

        public IObservable<List<Destination>> FetchDestinations(CancellationToken cancellationToken = default)
        {
            // The expiry is computed at call time, so a fetch that writes the cache at 10:00 keeps
            // the entry until 11:00.
            var absoluteExpiration = DateTimeOffset.Now.Add(ExpirationTime);
            return _blobCache.GetOrFetchObject(AvailableDestinationsKey, () => GetAvailableDestination(cancellationToken), absoluteExpiration);
        }

        public IObservable<List<Destination>> FetchAndUpdateDestinations(CancellationToken cancellationToken = default)
        {
            var absoluteExpiration = DateTimeOffset.Now.Add(ExpirationTime);
            return _blobCache.GetAndFetchLatest(AvailableDestinationsKey, () => GetAvailableDestination(cancellationToken), absoluteExpiration: absoluteExpiration);
        }

        /// <summary>
        /// The context of each company is passed with each of its destinations, so every
        /// destination carries its company. A company with no destinations adds nothing. The
        /// flattened sequence is made into a List so that it can be stored in the cache.
        /// </summary>
        private IObservable<List<Destination>> GetAvailableDestination(CancellationToken cancellationToken = default)
        {
            return _evrinorApi.GetAvailableDestinations(cancellationToken)
                              .Select(companyDtos => companyDtos.SelectMany(companyDto =>
                                                            companyDto.Destinations.Select(destinationDto =>
                                                                _destinationDtoConverter.ToDestination(companyDto.CompanyContext, destinationDto))))
                              .Select(destinations => destinations.ToList());
        }
    }
}
