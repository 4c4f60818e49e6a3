/*
 * Defines an exception that holds no state of its own, and each constructor only passes its
 * arguments on to the matching Exception constructor.
 */
using System;
using System.Runtime.Serialization;

namespace Recognizer.Android.Exceptions
{
    public class PhotoTimeoutException : Exception
    {
        public PhotoTimeoutException()
        {
        }

        public PhotoTimeoutException( string message ) : base( message )
        {
        }

        public PhotoTimeoutException( string message, Exception innerException ) : base( message, innerException )
        {
        }

        /// <summary>
        /// Rebuilds the exception from serialized data; as a protected constructor it is called by
        /// the serialization runtime or by derived classes, not by ordinary callers.
        /// </summary>
        protected PhotoTimeoutException( SerializationInfo info, StreamingContext context ) : base( info, context )
        {
        }
    }
}
