' Stand-in for the maker's updater AutoUpdate.exe, served by the stand-in update site (stubs/site):
' it only says what it is and ends.
Module Program

    Sub Main()
        Console.WriteLine("AutoUpdate stand-in: the maker's updater is not available here; nothing was updated.")
    End Sub

End Module
