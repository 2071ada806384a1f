''' <summary>
''' Start of the map viewer: opens MainWindow, whose ucKarte reads the handover file named on the
''' command line.
''' </summary>
Class Application

End Class
