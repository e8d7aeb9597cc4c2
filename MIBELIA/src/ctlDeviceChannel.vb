''' <summary>
''' Declares a user control class that defines no members of its own.
''' </summary>
Public Class CtlDeviceChannel

End Class
