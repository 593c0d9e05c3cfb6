''' <summary>
''' Empty application class that adds no members or logic of its own.
''' </summary>
Class Application
End Class
