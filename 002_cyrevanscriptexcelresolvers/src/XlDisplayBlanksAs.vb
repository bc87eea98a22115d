' Defines two parameterless constant resolvers, xlNotPlotted and xlZero, that apply to values of
' the ExcelXlDisplayBlanksAs type and yield the integers 1 and 2. Each class is exported through
' MEF as an IElementResolver. Each one adds a single action to the inherited _actions list in
' InitializeMetadata and describes itself through overridden name, type-id and image-key
' properties. When the action's CanHandle accepts an accessor, Execute builds the integer result,
' stores it on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute makes this class available to any composition container that imports
''' IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlNotPlottedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Exactly one action is registered, flagged Constant, and it is the only way this resolver
        ' produces a value.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNotPlotted"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This subject id and the result id above must match the pair passed to the action
            ' constructor, which takes the subject first and the result second.
            Return ExcelXlDisplayBlanksAsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldisplayblanksas.xlnotplotted"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId forwards to the shared Id, so the same string is readable with or without an
            ' instance.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Arguments are action name, attributes, subject type id and result type id, in that
            ' order.
            MyBase.New("noparam", attributes, ExcelXlDisplayBlanksAsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' This is equivalent to returning accessor.Has0Params, so the action accepts only
            ' accessors where that flag is true.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' xlNotPlotted always yields 1, with no dependence on scope, context or subject.
            result = IntegerType.Result(1)

            ' The result and the resolved flag are both written to the accessor, and the same
            ' object is returned, so a caller can read the value from either place.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlZeroResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlZero"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlDisplayBlanksAsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldisplayblanksas.xlzero"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDisplayBlanksAsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' Apart from its name and Id, this class matches xlNotPlottedResolver, and it yields 2
            ' instead of 1.
            result = IntegerType.Result(2)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
