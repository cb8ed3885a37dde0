Imports System.Reflection
Namespace ComponentModel
    ''' <summary>
    ''' Reaches the members of an object by name, public or not. r(name) stands for a field or
    ''' property and can be indexed again; r(name, args...) stands for a method that Call runs.
    ''' </summary>
    Public Class Reflector
        Private Const Flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

        Private ObjectValue As Object
        Private TypeValue As Type
        Private ParentValue As Reflector
        Private NameValue As String
        Private ArgumentsValue As Object()

        Public Sub New(ByVal obj As Object)
            Me.New(obj, obj.GetType)
        End Sub

        ''' <param name="type">The type whose members are searched, such as a base class of obj.</param>
        Public Sub New(ByVal obj As Object, ByVal type As Type)
            ObjectValue = obj
            TypeValue = type
        End Sub

        Private Sub New(ByVal parent As Reflector, ByVal name As String, ByVal arguments As Object())
            ParentValue = parent
            NameValue = name
            ArgumentsValue = arguments
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String, ByVal ParamArray arguments As Object()) As Reflector
            Get
                Return New Reflector(Me, name, arguments)
            End Get
        End Property

        ''' <summary>
        ''' Runs the method with the arguments given, late-bound where the object is COM, and
        ''' returns its result.
        ''' </summary>
        Public Function [Call]() As Object
            Return ParentValue.Invoke(NameValue, BindingFlags.InvokeMethod, ArgumentsValue)
        End Function

        Private Function Invoke(ByVal name As String, ByVal access As BindingFlags, ByVal arguments As Object()) As Object
            If Not ParentValue Is Nothing Then
                ' This stands for a field or property: its value is the object searched.
                Dim value = ParentValue.Invoke(NameValue, BindingFlags.GetField Or BindingFlags.GetProperty, ArgumentsValue)
                Return value.GetType.InvokeMember(name, access Or Flags, Nothing, value, arguments)
            End If
            Return TypeValue.InvokeMember(name, access Or Flags, Nothing, ObjectValue, arguments)
        End Function
    End Class
End Namespace
