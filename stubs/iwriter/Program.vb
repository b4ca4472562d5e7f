' Stand-in for the new iWriter: the word processor itself is not rebuilt here.
Module Program
    Sub Main()
        Console.WriteLine("iWriter stand-in started")
    End Sub
End Module
