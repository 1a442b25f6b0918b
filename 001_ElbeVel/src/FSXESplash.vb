''' <summary>
''' Declares a public class whose body adds no members or behavior here.
''' </summary>
<System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class FSXESplash

End Class
