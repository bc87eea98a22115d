Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FaceIdResolver
    Inherits AbstractOfficeResolver

    Public Class action_commandbarbutton_faceid
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a command bar button result is accepted.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            Dim _faceid As String

            If accessor.isSettingValue Then
                '类型系统字段
                _faceid = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                obj = accessor.prev.result.Obj
                obj.FaceId = _faceid
                ' Returning the previous result keeps a chained access on the same button.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                obj = accessor.prev.result.Obj
                Dim faceid = obj.FaceId
                ' Reads are wrapped with IntegerType, matching the result id given to the
                ' constructor, even though writes pass a String.
                accessor.result = IntegerType.Result(faceid)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, IntegerType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_commandbarbutton_faceid
        action = New action_commandbarbutton_faceid(0)
        ' The single action is added with 0 as its attributes value.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FaceId"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarButtonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.faceid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return _imageKeys
        End Get
    End Property
    Private Const _imageKeys As String = "faceid"

End Class
