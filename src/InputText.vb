''' <summary>
''' Asks for one line of text. ShowDialog returns OK or Cancel, and InputTextBox holds the text.
''' </summary>
Public Class InputText
End Class
