''' <summary>
''' What the options window calls on a module's property page.
''' </summary>
Public Interface IModulePropAPI
    Sub SetHost(ByRef theHost As Object)
    ReadOnly Property Dirty() As Boolean
    WriteOnly Property Enabled() As Boolean
    Sub Apply()
    Sub LoadValues()
    Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String
End Interface
