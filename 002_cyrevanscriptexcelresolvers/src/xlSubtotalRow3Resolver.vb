' Exposes xlSubtotalRow3 as an integer constant on the ExcelXlTableStyleElementTypeType subject.
' The MEF Export attribute registers it as an IElementResolver. One Static action accepts only
' parameterless access. Its Execute wraps a fixed integer, records it on the accessor, flags the
' accessor resolved and returns that result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

' xlSubtotalRow3 --> Integer
<Export(GetType(IElementResolver))>
Public Class xlSubtotalRow3Resolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSubtotalRow3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    'with being a member of ExcelXlTableStyleElementTypeType
    Public Shared ReadOnly Property Id As String
        Get
            ' Formed from the parent type string plus the lowercased member name. TypeId mirrors
            ' it.
            Return "excel.xltablestyleelementtype.xlsubtotalrow3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids mirror the enclosing resolver's properties.
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with arguments returns False here, so only the bare name is handled.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is 18, the last of the subtotal row values 16, 17 and 18.
            Dim expando As Result = IntegerType.Result(18)
            'result
            accessor.result = expando
            ' The accessor keeps the same Result that is returned, and it is marked resolved only
            ' after the result is set.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
