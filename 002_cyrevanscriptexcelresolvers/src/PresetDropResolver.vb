' Invokes the PresetDrop method, with one drop-type argument, on values whose type id is
' ExcelCalloutFormatType.Id. InitializeMetadata builds the nested action, attaches a single
' "DropType" parameter described by OfficeMsoCalloutDropTypeType.Id, and registers the action.
' When the previous result is a callout format, Execute parses the step's first argument, calls
' the method through late binding, and returns an empty result, because the call produces no
' value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PresetDropResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_calloutformat_presetdrop As New action_calloutformat_presetdrop(ResolverActionAttributes.None)
        ' This parameter describes the argument that Execute later reads from accessor.param1.
        Dim paramDropType = New ElementResolverParameter("DropType", OfficeMsoCalloutDropTypeType.Id, False)
        action_calloutformat_presetdrop.Add(paramDropType)
        ' The parameter must be added before the action is registered, so that the registered
        ' action already carries its parameter list.
        _actions.Add(action_calloutformat_presetdrop)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetDrop"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCalloutFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This is a method-style member with no value, so the result id is EmptyType rather
            ' than a data type.
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.presetdrop"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "presetdrop"
        End Get
    End Property

    Class action_calloutformat_presetdrop
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The action accepts only a preceding callout-format result.
            Return (accessor.prev.result.TypeId = ExcelCalloutFormatType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim h = accessor.prev.result.Obj

            ' The raw first argument of the step is converted with ScriptUtils.ParseAccessorParam
            ' before it is passed on.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' This late-bound call invokes PresetDrop by name at run time on the wrapped callout
            ' format.
            h.PresetDrop(param1)
            ' The step yields an empty result instead of the subject, so nothing further in the
            ' chain has the callout format to act on.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
