''' <summary>
''' What every Entity class of the cloud link is: the builders of GetBuffer take it and narrow it
''' to the class their command carries.
''' </summary>
Public Interface iEntity
End Interface
