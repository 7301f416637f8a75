/*
 * Lists the kinds of value an input accepts, from numbers to dates and booleans.
 */
using System;
using System.Windows.Forms;

namespace Lifespan.Common
{
    public enum InputType 
    { 
        Alphanumeric, 
        Numeric,
        Integer,
        PositiveInteger,
        EmailAddress,
        FreeText,
        Date,
        Boolean
    }
}
