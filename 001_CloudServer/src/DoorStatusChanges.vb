''' <summary>
''' Declares a class with no members, so it carries no state or behaviour.
''' </summary>
Public Class DoorStatusChanges
End Class
