''' <summary>
''' Asks whether the logs found on an inserted card are moved; ShowDialog returns Yes or No.
''' </summary>
Public Class AutoMoveLogs
End Class
