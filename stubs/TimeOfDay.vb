' Stand-in for the system clock off Windows, where Visual Basic's TimeOfDay setter throws
' PlatformNotSupportedException. Compiled into the program only off Windows; Time_Form's bare
' TimeOfDay binds to this module ahead of Microsoft.VisualBasic. It holds the shift from the
' real clock and prints each time the clock is set to on standard output.
Module SystemClock
    Private shift As TimeSpan

    Property TimeOfDay As Date
        Get
            Dim now As Date = Date.Now.Add(shift)
            Return New Date(now.TimeOfDay.Ticks - now.TimeOfDay.Ticks Mod TimeSpan.TicksPerSecond)
        End Get
        Set(ByVal value As Date)
            shift = Date.Today.Add(value.TimeOfDay) - Date.Now
            Console.WriteLine(value.ToString("HH:mm:ss.fff"))
        End Set
    End Property
End Module
