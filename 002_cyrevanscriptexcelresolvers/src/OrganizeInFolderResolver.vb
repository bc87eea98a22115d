' Exposes the OrganizeInFolder flag of Excel web options to the script engine for both reading and
' assignment. The resolver lists two subject types, default web options and web options, and
' InitializeMetadata registers one action for each. Each action's CanHandle matches exactly one of
' those types against the preceding element's result, so at most one of the two accepts a given
' element. Execute then either writes the flag, keeping the preceding result as this element's
' result, or reads it into a Boolean result. Both paths mark the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported for MEF discovery under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class OrganizeInFolderResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        ' ------------------------------------------
        ' $this.name: OrganizeInFolder
        ' $this.description: 返回或设置指示是否将使用 Web
        ' 页所在的目录对 Web
        ' 页上传到的文件进行排序的值（默认值为 False）
        ' VBA 说明: True 表示一定要使用，False
        ' 表示一定不使用。
        ' $this.link: v-83518.htm
        ' ------------------------------------------

        ' -----------------------------
        ' $method.name: defaultweboptions
        '  no operand.
        ' $returns: organizeinfolder
        ' -----------------------------
        Dim action_defaultweboptions_organizeinfolder As New action_defaultweboptions_organizeinfolder(0)
        ' First of two registrations; both actions are kept in _actions, each tied to one subject
        ' type.
        Me._actions.Add(action_defaultweboptions_organizeinfolder)

        ' -----------------------------
        ' $method.name: weboptions
        '  no operand.
        ' $returns: organizeinfolder
        ' -----------------------------
        Dim action_weboptions_organizeinfolder As New action_weboptions_organizeinfolder(0)
        Me._actions.Add(action_weboptions_organizeinfolder)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OrganizeInFolder"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list with the default-web-options id first and the web-options id
            ' second, matching the order in which the two actions are added.
            Return ExcelDefaultWebOptionsType.Id & "," & ExcelWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.organizeinfolder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "organizeinfolder"
        End Get
    End Property

    Public Class action_defaultweboptions_organizeinfolder
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
            ByVal scope As Scope, _
            ByVal context As ElementContext, _
            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts only a preceding result of the default web options type; a web options
            ' result is left to the sibling action below.
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
            ByVal scope As Scope, _
            ByVal context As ElementContext, _
            ByVal accessor As ElementAccessor) As Object

            ' isSettingValue picks the branch: true means an assignment to this element, otherwise
            ' the flag is read.
            If accessor.isSettingValue Then

                ' The incoming Boolean is converted to text with CStr and passed through
                ' UndoubleQuotes before it is assigned to the late-bound property.
                Dim newValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim webOptions As Object = accessor.prev.result.Obj
                webOptions.OrganizeInFolder = newValue

                ' Reusing the previous result leaves the web options object, not a Boolean, as
                ' this element's result after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim webOptions As Object = accessor.prev.result.Obj
                Dim retVal As Object = webOptions.OrganizeInFolder

                ' The read path wraps whatever the late-bound property returns as a Boolean
                ' result.
                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_weboptions_organizeinfolder
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
            ByVal scope As Scope, _
            ByVal context As ElementContext, _
            ByVal accessor As ElementAccessor) As Boolean

            ' Mirror of the default-web-options check, accepting only a preceding result of the
            ' web options type.
            If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
            ByVal scope As Scope, _
            ByVal context As ElementContext, _
            ByVal accessor As ElementAccessor) As Object

            ' Same two branches as the default-web-options action, applied here to a WebOptions
            ' object.
            If accessor.isSettingValue Then

                Dim newValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim webOptions As Object = accessor.prev.result.Obj
                webOptions.OrganizeInFolder = newValue

                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim webOptions As Object = accessor.prev.result.Obj
                Dim retVal As Object = webOptions.OrganizeInFolder

                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
