' Exposes xlMarkerStylePlus as a MEF-exported IElementResolver that is read on the XlMarkerStyle
' type with an integer result. Its single action, flagged ConstantResult, accepts only an access
' with no parameters and resolves it to IntegerType.Result(9).
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
public Class xlMarkerStylePlusResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only registered action, and it is flagged ConstantResult.
        Dim a1 = New action_noparam(ResolverActionAttributes.ConstantResult)
        _actions.Add(a1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The action reads ExcelXlMarkerStyleType.Id and yields IntegerType.Id, matching the
            ' class properties below.
            MyBase.New("noparam", attributes, ExcelXlMarkerStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A parameterised access is not handled.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is always 9. It is stored in accessor.result, resolved is set True, and
            ' the same object is returned.
            Dim result = IntegerType.Result(9)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlMarkerStylePlus"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlMarkerStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent type id "excel.xlmarkerstyle" followed by the lower-cased constant name.
            Return "excel.xlmarkerstyle.xlmarkerstyleplus"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' This image key is shared with every other constant resolver in this document.
            Return "constant"
        End Get
    End Property

End Class
