/*
 * An internal exception type that adds nothing to Exception beyond its own type.
 */
using System;

namespace BeldeRex.Controls.Exceptions
{
    class IncorrectDisplayTypeException:Exception
    {
        public IncorrectDisplayTypeException() : base()
        { }
    }
}
