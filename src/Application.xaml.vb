''' <summary>
''' WPF application class, which adds no members of its own.
''' </summary>
Class Application

End Class
