/*
 * Immutable alert with two choices: a title, a message, and the labels of a positive and a
 * negative option, all fixed at construction and exposed through IAlert.
 */
using Recognizer.Models.Interfaces;

namespace Recognizer.Models
{
    public class Alert : IAlert
    {
        public Alert(string title, string message, string positiveOption, string negativeOption)
        {
            Title = title;
            Message = message;
            PositiveOption = positiveOption;
            NegativeOption = negativeOption;
        }

        public string Title { get; }
        public string Message { get; }
        public string PositiveOption { get; }
        public string NegativeOption { get; }
    }
}
