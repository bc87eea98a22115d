' Adds a script step that calls SetExtrusionDirection on a 3-D format object with one
' preset-direction argument, leaving nothing to return. The resolver is exported via MEF as an
' IElementResolver. InitializeMetadata registers one action whose CanHandle gates on the previous
' result's type id. That action's Execute parses the argument and performs the late-bound call on
' the wrapped object.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SetExtrusionDirectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_threedformat_setextrusiondirection = New action_threedformat_setextrusiondirection(ResolverActionAttributes.None)
        ' Declares the single argument, typed by the Office preset extrusion direction type id.
        ' Execute takes its value from accessor.param1, so this must stay the first parameter
        ' added.
        action_threedformat_setextrusiondirection.Add(New ElementResolverParameter("PresetExtrusionDirection", office.OfficeMsoPresetExtrusionDirectionType.Id, False))
        _actions.Add(action_threedformat_setextrusiondirection)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetExtrusionDirection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Class action_threedformat_setextrusiondirection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the previous result's type id; the wrapped object is not
            ' examined until Execute.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Because obj is typed Object, SetExtrusionDirection is bound at run time. A subject
            ' lacking that member throws there.
            Dim obj As Object = accessor.prev.result.Obj
            Dim PresetExtrusionDirection = ScriptUtils.ParseAccessorParam(accessor.param1)

            obj.SetExtrusionDirection(PresetExtrusionDirection)
            ' result and resolved are set only after the call returns, so an exception from
            ' SetExtrusionDirection leaves this accessor untouched by the method.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setextrusiondirection"
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setextrusiondirection"
        End Get
    End Property

End Class
