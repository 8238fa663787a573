''' <summary>
''' Abstract type that declares no members, so subclasses inherit nothing from it.
''' </summary>
Public MustInherit Class ParentPersons

End Class
