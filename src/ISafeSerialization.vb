''' <summary>
''' Marks a type as to be deserialized safely.
''' </summary>
Public Interface ISafeSerialization
    ''' <summary>
    ''' Gets or sets if this type was updated during deserialization.
    ''' </summary>
    Property WasUpdated As Boolean

    ''' <summary>
    ''' Returns a list of versions for this type.
    ''' </summary>
    ReadOnly Property Versions As Dictionary(Of String, Integer)

    ''' <summary>
    ''' Initializes the list of versions.
    ''' </summary>
    Sub Init()
End Interface
