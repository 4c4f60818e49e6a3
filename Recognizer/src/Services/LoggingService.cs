/*
 * Logs through Serilog at every level from Verbose up, writing to the debug output with a
 * timestamped template and to an App Center sink. Bind returns a new instance whose logger is
 * tagged with the owner's runtime type as source context, so each entry shows which class wrote
 * it.
 */
using System;
using Serilog;
using Serilog.Events;
using Recognizer.Services.Interfaces;
using Serilog.Sink.AppCenter;

namespace Recognizer.Services
{
    public class LoggingService : ILoggingService
    {
        private const string OutputTemplateFormat = @"[{Timestamp:HH:mm:ss} {Level:u3}] {SourceContext}: {Message:lj}{NewLine}{Exception}";
        private readonly ILogger _logger;

        public LoggingService()
        {
            _logger = new LoggerConfiguration()
                .MinimumLevel.Verbose()
                .WriteTo.Debug(LogEventLevel.Verbose, OutputTemplateFormat)
                .WriteTo.AppCenterSink()
                .CreateLogger();
        }

        /// <summary>
        /// Only Bind calls this, so the derived instance reuses the contextual logger instead of
        /// building a new pipeline.
        /// </summary>
        private LoggingService(ILogger logger)
        {
            _logger = logger;
        }

        public void Debug(string message)
        {
            _logger.Debug(message);
        }

        public void Information(string message)
        {
            _logger.Information(message);
        }

        /// <summary>
        /// The values fill the template's placeholders in order, following Serilog's structured
        /// logging.
        /// </summary>
        public void Information(string message, params object[] values)
        {
            _logger.Information(message, values);
        }

        public void Error(Exception exception, string message = "Exception occured")
        {
            _logger.Error(exception, message);
        }

        public ILoggingService Bind(object owner)
        {
            if (owner == null)
            {
                throw new ArgumentNullException(nameof(owner));
            }

            return new LoggingService(_logger.ForContext(owner.GetType()));
        }
    }
}
