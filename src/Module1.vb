''' <summary>
''' Holds the shared Form1 instance that Form3 reaches through F1.
''' </summary>
Module Module1

    Public F1 As Form1
    
End Module
