' Resolves xlSolid, on the Excel constants subject, to the constant integer 1. The class is
' exported to MEF as an IElementResolver and adds a single nested action in InitializeMetadata.
' That action takes only parameterless calls, wraps the value with IntegerType.Result and stores
' it on the accessor as resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSolidResolver : Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.READ_ONLY)
        ' The read-only action is the one entry this class adds to _actions.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSolid"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Must name the same type that the action constructor declares as its result.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlsolid"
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
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts parameterless calls only.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim resultValue As Result
            ' xlSquare, xlSystem and xlTiled also produce 1.
            resultValue = IntegerType.Result(1)
            accessor.result = resultValue
            ' Marks the accessor answered once the result is in place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
