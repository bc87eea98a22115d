' Exposes xlFillCopy as a member of the XlAutoFillType group. It is applied with no arguments to
' an ExcelXlAutoFillTypeType subject and resolves to the integer 1. The class is exported through
' MEF as an IElementResolver, and InitializeMetadata registers its one action. That action's
' Execute stores an IntegerType result in the accessor and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlFillCopyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Hide is set on this action; the XlAutoFillType group resolver registers with None.
        Dim def As New action_noparam(ResolverActionAttributes.Hide)
        _actions.Add(def)

    End Sub

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The group id is the subject and IntegerType.Id the result, matching SubjectTypeIds
            ' and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlAutoFillTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, _
                          ByVal scope As cyrevan.script.common.Scope, _
                          ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Any argument makes this return False, so the action only answers the bare name.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, _
                         ByVal scope As cyrevan.script.common.Scope, _
                         ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' The value 1 is fixed; scope, context and resolver play no part in it.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#Region "Meta"
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFillCopy"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFillTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This id starts with the group id "excel.xlautofilltype" and a dot.
            Return "excel.xlautofilltype.xlfillcopy"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#End Region 'Meta

    Public Sub New()
        MyBase.New()
    End Sub

End Class
