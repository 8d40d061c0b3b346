' Stand-in for the activation program, which can't be had here. It activates nothing: it says so
' and ends.
Module Activation

    Sub Main()
        Console.Error.WriteLine("Activation can't be done here: this stand-in activates nothing.")
    End Sub

End Module
