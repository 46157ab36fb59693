' Stand-in for the W8Clockv2 settings program, which this project cannot have. Install starts it;
' it only says that it started.
Module Program
    Sub Main()
        Console.WriteLine("W8Clockv2Settings stand-in started")
    End Sub
End Module
