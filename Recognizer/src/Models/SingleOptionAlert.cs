/*
 * Alert with only a positive option, which LogoutService uses for forced logout so the user can
 * acknowledge but cannot decline.
 */
using Recognizer.Models.Interfaces;

namespace Recognizer.Models
{
    public class SingleOptionAlert : IAlert
    {
        public SingleOptionAlert(string title, string message, string positiveOption)
        {
            Title = title;
            Message = message;
            PositiveOption = positiveOption;
        }

        public string Title { get; }
        public string Message { get; }
        public string PositiveOption { get; }
    }
}
