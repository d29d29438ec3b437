''' <summary>
''' Stand-in for FunctionDrawer's update component (update/Update.exe beside the program): it
''' installs nothing and only reports the arguments it was started with, on the console and one a
''' line in arguments.txt beside itself.
''' </summary>
Module Update
    Sub Main(ByVal Args As String())
        Console.WriteLine(String.Join(" ", Args))
        IO.File.WriteAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "arguments.txt"), Args)
    End Sub
End Module
