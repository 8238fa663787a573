''' <summary>
''' A form that MainForm opens for a module; SetRight gives it the role's rights on that module.
''' </summary>
Public Interface IForm
    Sub SetRight(ByVal Acc As AppAccession)
End Interface
