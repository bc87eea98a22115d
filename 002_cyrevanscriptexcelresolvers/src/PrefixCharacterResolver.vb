' Exposes a range's PrefixCharacter to script as a read-only value. The exported resolver
' registers one parameterless action, whose CanHandle accepts the accessor only when the preceding
' result is a range. Execute reads the property from the wrapped range and returns it as an
' Object-typed result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Range.PrefixCharacter Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PrefixCharacterResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_range_prefixcharacter(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PrefixCharacter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared Object-typed, so ObjectType.Result in Execute wraps the value
            ' without converting it to a string.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.prefixcharacter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return PrefixCharacterResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "prefixcharacter"
        End Get
    End Property

    ''' <summary>
    ''' Range.PrefixCharacter Action.
    ''' </summary>
    Class action_range_prefixcharacter
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The check uses the type id alone; the range object itself is not inspected.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' There is no isSettingValue branch, so Execute reads the property whether or not the
            ' accessor carries a value. The result then replaces the range as the current element.
            Dim obj = accessor.prev.result.Obj
            Dim value As Object = obj.PrefixCharacter
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
