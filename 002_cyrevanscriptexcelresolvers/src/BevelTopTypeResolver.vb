' Lets scripts read and assign the top bevel type of an Excel 3D format object, yielding an Office
' bevel-type value. The MEF-exported resolver registers one action in InitializeMetadata. That
' action accepts only a previous result typed as a 3D format. Writes convert the script value to
' text before assigning it. Reads wrap the property in the Office bevel-type result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BevelTopTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        'threedformat
        Dim action_threedformat_beveltoptype = New action_threedformat_beveltoptype(0)
        _actions.Add(action_threedformat_beveltoptype)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BevelTopType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type comes from the Office script types rather than the Excel ones. The
            ' same id is passed to the action's constructor, so the two must change together.
            Return Script.Office.OfficeMsoBevelTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.beveltoptype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "beveltoptype"
        End Get
    End Property


    Class action_threedformat_beveltoptype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, Script.Office.OfficeMsoBevelTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The value is taken as AnyVal, converted with CStr and passed through
                ' ScriptUtils.UndoubleQuotes. A string, not an enum number, is what gets assigned
                ' to the property.
                Dim param = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim owner = accessor.prev.result.Obj
                owner.BevelTopType = param
                ' After a write, the element evaluates to the 3D format wrapper, not the bevel
                ' type just set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim owner = accessor.prev.result.Obj
                Dim result = owner.BevelTopType
                ' A read wraps the property value with the Office bevel-type Result, so later
                ' elements see that type id.
                accessor.result = Script.Office.OfficeMsoBevelTypeType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
