Option Compare Text

''' <summary>
''' The update assistant: the callback it gives its result to.
''' </summary>
Public Module mAssistantMaj
    Public Delegate Sub BooleanParameterCallbackMethode(ByVal param As Boolean)
End Module
