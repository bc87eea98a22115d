' Applies a one-colour gradient to an Excel fill format by calling its OneColorGradient method
' with three script arguments. The resolver has fill formats as its single subject and the empty
' type as its result, because the call produces no value. InitializeMetadata declares Style,
' Variant and Degree in that order. The action's Execute reads param1 to param3 in the same order,
' so parameter order and the call's argument order have to stay aligned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class OneColorGradientResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OneColorGradient"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            ' Fill format is the only subject, so the id has no separator.
            id += ExcelFillFormatType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The empty result type reflects that the element performs an action and yields
            ' nothing to chain on.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.onecolorgradient"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "onecolorgradient"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'fillformat-(onecolorgradient style, variant, degree)
        Dim action_fillformat_onecolorgradient As New action_fillformat_onecolorgradient(ResolverActionAttributes.None)
        ' Style uses the Office gradient-style type, which comes from the
        ' cyrevan.script.office import.
        Dim action_fillformat_onecolorgradient_param1 As New ElementResolverParameter("Style", OfficeMsoGradientStyleType.Id, False)
        action_fillformat_onecolorgradient.Add(action_fillformat_onecolorgradient_param1)
        ' Variant is declared as an integer and is the second argument of the call.
        Dim action_fillformat_onecolorgradient_param2 As New ElementResolverParameter("Variant", IntegerType.Id, False)
        action_fillformat_onecolorgradient.Add(action_fillformat_onecolorgradient_param2)
        ' Degree is declared as a double and is the third and last argument.
        Dim action_fillformat_onecolorgradient_param3 As New ElementResolverParameter("Degree", DoubleType.Id, False)
        action_fillformat_onecolorgradient.Add(action_fillformat_onecolorgradient_param3)

        _actions.Add(action_fillformat_onecolorgradient)

    End Sub

#Region "RESOLVER ACTIONS"

    'fillformat-(onecolorgradient style, variant, degree)
    Public Class action_fillformat_onecolorgradient
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action maps a fill format subject to an empty result, matching the resolver's
            ' ResultTypeIds.
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' All three parameters are read unconditionally, with no parameter-count check like
            ' the one in the OLEObjects actions.
            Dim style As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Brackets escape variant, a reserved word in Visual Basic, so it can be used as a
            ' local name.
            Dim [variant] As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim degree As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

            ' A late-bound method call with positional arguments: style, variant, degree, in the
            ' order declared in InitializeMetadata.
            prevObj.OneColorGradient(style, [variant], degree)

            ' The result is an empty result rather than the fill format, so elements after this
            ' one see the empty type.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

#End Region

End Class
