' Lets scripts read and assign the HasDataLabel flag of an Excel chart point. The exported
' resolver registers one action in InitializeMetadata. The engine passes the previous step's
' result to that action's CanHandle. When the result is a point, Execute either writes the flag
' from the supplied value or reads it back as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasDataLabelResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasDataLabel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPointType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasdatalabel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasdatalabel"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registers a single action, because the point type is the only id listed in
        ' SubjectTypeIds.
        Dim action_point_hasdatalabel As New action_point_hasdatalabel(0)
        _actions.Add(action_point_hasdatalabel)
    End Sub

    Public Class action_point_hasdatalabel
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Declines any previous result whose TypeId is not the point type id.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' On assignment, the accessor's result stays the point itself, not the Boolean that
            ' was written, so the resolved element is still the subject.
            If accessor.isSettingValue Then
                ' Passes the supplied BooleanVal through ScriptUtils.UndoubleQuotes before
                ' assigning it to the point.
                Dim argval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasDataLabel = argval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On the read path, the current flag is wrapped with BooleanType.Result.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.HasDataLabel
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
