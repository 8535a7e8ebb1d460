''' <summary>
''' Shares one resource manager that supplies key text and error messages to the cipher classes.
''' </summary>
Public NotInheritable Class Globs

    Friend Shared resman As New System.Resources.ResourceManager("PrivaVio.Sicherheit.Werte", System.Reflection.Assembly.GetExecutingAssembly())

End Class
