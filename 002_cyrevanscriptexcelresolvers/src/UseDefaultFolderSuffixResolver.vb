' Lets a script invoke UseDefaultFolderSuffix on an Excel web-options object as a call with no
' arguments and no value. The single action applies only when the previous element resolved to a
' web-options object. Execute calls the method by late binding and records an empty result, so
' nothing from the call is passed down the chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class UseDefaultFolderSuffixResolver
    Inherits AbstractExcelResolver

    ' metadata part


    Protected Overrides Sub InitializeMetadata()

        Dim action_weboptions_usedefaultfoldersuffix As New action_weboptions_usedefaultfoldersuffix(ResolverActionAttributes.None)
        _actions.Add(action_weboptions_usedefaultfoldersuffix)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UseDefaultFolderSuffix"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The declared result is the empty type, matching EmptyType.Result in Execute.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usedefaultfoldersuffix"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usedefaultfoldersuffix"
        End Get
    End Property


    ' action part

    Public Class action_weboptions_usedefaultfoldersuffix
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Result type id is the empty type, so this action advertises no value.
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, EmptyType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim __target As Object = accessor.prev.result.Obj

            ' Any return value of this late-bound call is discarded.
            __target.UseDefaultFolderSuffix()

            ' The accessor gets an empty result rather than the web-options object.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


End Class
