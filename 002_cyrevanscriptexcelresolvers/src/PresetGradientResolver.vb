' Calls the three-argument PresetGradient method on values whose type id is
' ExcelFillFormatType.Id. InitializeMetadata builds the nested action, attaches three parameters
' (Style, Variant and PresetGradientType, each with its own type id), and then registers the
' action. When the previous result is a fill format, Execute parses the step's first three
' arguments, passes them in order to the method through late binding, and returns an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PresetGradientResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_fillformat_presetgradient As New action_fillformat_presetgradient(ResolverActionAttributes.None)
        ' Style is the first parameter, and it corresponds to accessor.param1 in Execute.
        Dim paramStyle = New ElementResolverParameter("Style", OfficeMsoGradientStyleType.Id, False)
        action_fillformat_presetgradient.Add(paramStyle)
        ' Variant is the second parameter, typed as an integer, and it corresponds to
        ' accessor.param2.
        Dim paramVariant = New ElementResolverParameter("Variant", IntegerType.Id, False)
        action_fillformat_presetgradient.Add(paramVariant)
        ' PresetGradientType is the third parameter, and it corresponds to accessor.param3;
        ' Execute reads the arguments positionally, so this order must stay aligned with the order
        ' of the PresetGradient call.
        Dim paramPresetGradientType = New ElementResolverParameter("PresetGradientType", OfficeMsoPresetGradientTypeType.Id, False)
        action_fillformat_presetgradient.Add(paramPresetGradientType)
        ' The action is registered only after all three parameters have been attached.
        _actions.Add(action_fillformat_presetgradient)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetGradient"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The method produces no value, so the advertised result id is EmptyType.
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.presetgradient"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "presetgradient"
        End Get
    End Property

    Class action_fillformat_presetgradient
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The action accepts only a preceding fill-format result.
            Return (accessor.prev.result.TypeId = ExcelFillFormatType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim h = accessor.prev.result.Obj

            ' Each argument is converted separately with ScriptUtils.ParseAccessorParam; the first
            ' one becomes the style.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' This late-bound call passes the arguments as style, variant and preset type, in the
            ' same order as the parameters registered above.
            h.PresetGradient(param1, param2, param3)
            ' The step's result is empty, not the fill format, so the chain does not continue on
            ' the subject.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
