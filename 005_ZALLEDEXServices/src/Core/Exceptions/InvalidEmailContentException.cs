/*
 * Signals email content used before it was set.
 */
using System;

namespace ZALLEDEX.Services.Core.Exceptions {
    public class InvalidEmailContentException : Exception {
        public InvalidEmailContentException() : base("Email content has not been set. ") { }
    }
}
