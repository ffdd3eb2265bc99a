/*
 * An exception type that carries only a message, which its single constructor hands unchanged to
 * Exception.
 */
using System;

namespace ReservationInterface
{
    public class ReservationImportNotAllowedException : Exception
    {
        public ReservationImportNotAllowedException(string message)
            : base(message)
        { }
    }
}
