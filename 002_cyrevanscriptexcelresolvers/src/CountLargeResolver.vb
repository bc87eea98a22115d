' Exposes a range's CountLarge value as a script element resolver that takes an Excel range and
' yields an object result. The nested action does the work. It accepts only when the previous
' element in the accessor chain produced a range. It reads CountLarge from that range, then stores
' the wrapped value on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export attribute lets a composition container find this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CountLargeResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers one action named range in the inherited _actions collection.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_range_countlarge(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CountLarge"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.countlarge"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "countlarge"
        End Get
    End Property


    Public Class action_range_countlarge
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The check looks at the preceding element's result type, not at the subject's
            ' contents.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim proto As Object = accessor.prev.result.Obj
            ' Because proto is typed Object, CountLarge is looked up at run time by late binding.
            Dim result As Object = proto.CountLarge
            ' Wrapping through ObjectType.Result matches the ObjectType.Id result type declared
            ' for this action.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
