''' <summary>
''' Runs the BatchCoding form on an STA thread until it closes.
''' </summary>
Module Program
    <STAThread()>
    Sub Main()
        Application.Run(New BatchCoding())
    End Sub
End Module
