''' <summary>
''' Represents a delegate for functions taking a parameter and returning a value.
''' </summary>
Public Delegate Function ParamFunctionDelegate(Of T)(ByVal value As T) As T

''' <summary>
''' Represents a delegate for simple parameterless functions.
''' </summary>
Public Delegate Function FunctionDelegate(Of T)() As T

''' <summary>
''' Represents a delegate for simple parameterless subroutines not raising events.
''' </summary>
Public Delegate Sub SubDelegate()
