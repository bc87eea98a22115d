' Reads the Path of an Office scope folder reached by the previous script element and returns it
' as a script string. The exported resolver registers a single action. Its CanHandle checks that
' the prior result is a scope folder. Its Execute reads Path late-bound, converts the value with
' CStr and wraps it in a StringType result. There is no setter branch, so the action only reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PathResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_scopefolder_path As New action_scopefolder_path( _
             attributes:=ResolverActionAttributes.Default _
        )
        _actions.Add(action_scopefolder_path)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Path"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeScopeFolderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declared result type is the common StringType, the same type Execute wraps its value
            ' in.
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.path"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "path"
        End Get
    End Property

    Public Class action_scopefolder_path
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scopefolder", attributes, OfficeScopeFolderType.Id, cyrevan.script.common.StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a result tagged as a scope folder is accepted.
            If accessor.prev.result.TypeId = OfficeScopeFolderType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sm As Object = accessor.prev.result.Obj
            ' Written like a method call, but late binding resolves Path on the folder object at
            ' run time, including a property read.
            Dim ret = sm.Path()

            ' CStr turns the late-bound Object into a String before it is wrapped, since
            ' StringType.Result is given a String here.
            accessor.result = cyrevan.script.common.StringType.Result(CStr(ret))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
