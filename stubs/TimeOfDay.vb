' Stand-in for the system clock off Windows, where Visual Basic's TimeOfDay setter throws
' PlatformNotSupportedException. Compiled into the program only off Windows; Time_Form's bare
' TimeOfDay and Now bind to this module ahead of Microsoft.VisualBasic. It holds the shift from
' the real clock and prints each time the clock is set to on standard output.
Module SystemClock
    Private shift As TimeSpan

    ReadOnly Property Now As Date
        Get
            Return Date.Now.Add(shift)
        End Get
    End Property

    WriteOnly Property TimeOfDay As Date
        Set(ByVal value As Date)
            shift = Date.Today.Add(value.TimeOfDay) - Date.Now
            Console.WriteLine(value.ToString("HH:mm:ss.fff"))
        End Set
    End Property
End Module
