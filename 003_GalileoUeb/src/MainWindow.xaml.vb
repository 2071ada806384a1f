''' <summary>
''' The viewer's only window; it hosts ucKarte.
''' </summary>
Class MainWindow

End Class
