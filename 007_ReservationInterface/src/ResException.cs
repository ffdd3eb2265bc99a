/*
 * An exception type whose one constructor passes its message straight to Exception.
 */
using System;

namespace ReservationInterface
{
    public class ResException : Exception
    {
        public ResException(string mess) : base(mess)
        { }
    }
}
