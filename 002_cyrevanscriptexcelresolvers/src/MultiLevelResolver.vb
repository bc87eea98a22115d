' Exposes the MultiLevel setting of a tick-labels object to scripts as a Boolean that can be read
' or assigned. The MEF-exported resolver registers a single action in InitializeMetadata.
' CanHandle admits that action only after an element that resolved to ExcelTickLabelsType. Execute
' either writes MultiLevel from the assigned value or reads it back. On assignment the accessor's
' result is the preceding element's result, while a read produces a BooleanType result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class MultiLevelResolver
    Inherits AbstractExcelResolver

#Region "Actions"

    Public Class action_ticklabels_multilevel
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Registers the action under the element name "ticklabels", mapping
            ' ExcelTickLabelsType subjects to BooleanType results.
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' IsSettingValue picks between the assignment path and the read path; both paths mark
            ' the accessor resolved before returning its result.
            If accessor.isSettingValue Then
                ' CStr turns the Boolean into "True" or "False". That text, after UndoubleQuotes,
                ' is what gets assigned to MultiLevel.
                Dim s = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parentObj = accessor.prev.result.Obj
                parentObj.MultiLevel = s
                ' An assignment produces no new value, so the result is the preceding element's
                ' result rather than a Boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parentObj = accessor.prev.result.Obj
                Dim retVal = parentObj.MultiLevel
                ' Reading wraps whatever MultiLevel returns as a BooleanType result.
                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MultiLevel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTickLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, and it declares no parameters because the value comes
        ' from the assignment.
        Dim a1 As New action_ticklabels_multilevel(0)
        _actions.Add(a1)
    End Sub

    ''' <summary>
    ''' Shadows the base Id with "excel.multilevel", which TypeId returns for each instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.multilevel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "multilevel"
        End Get
    End Property
End Class
