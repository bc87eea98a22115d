' Provides the root Excel element that a script starts from. It is exported as an IElementResolver
' whose subjects are the empty and end-point types. Its single action accepts only a call with no
' parameters. When that call is first in the accessor chain and not yet resolved, the action
' builds a bare Result tagged with the Excel type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ExcelResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action in these resolvers built with an attribute. HasNoParams matches
        ' the Has0Params test in CanHandle.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.HasNoParams)

        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return EmptyType.Id & "," & EndPointType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "excel"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, EmptyType.Id, ExcelType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' An accessor that is not first, or is already resolved, is left untouched. Whatever
            ' result it already holds, possibly Nothing, is returned.
            If accessor.IsFirst Then
                If Not accessor.resolved Then
                    ' The new Result is given only its TypeId here; no Excel object is attached to
                    ' it.
                    Dim excelResult As Result = New Result
                    excelResult.TypeId = ExcelType.Id
                    accessor.result = excelResult
                    accessor.resolved = True
                End If
            End If

            Return accessor.result
        End Function


    End Class

End Class
